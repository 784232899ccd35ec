# Starts Debian's pymodbus (python3-pymodbus) as a Modbus RTU slave at address 1 for the clsModbus
# test, on a socat pty pair: DEVICE is the side clsSeriale opens, the slave serves the other one.
# usage: /usr/bin/python3 modbus_slave.py DEVICE COILS DISCRETE_INPUTS INPUT_REGISTERS
# (comma lists from address 0; ten holding registers at 0). SIGTERM stops the slave and socat.
import os, signal, subprocess, sys, time
from pymodbus.datastore import ModbusSequentialDataBlock as Block, ModbusServerContext, ModbusSlaveContext
from pymodbus.server import StartSerialServer
from pymodbus.transaction import ModbusRtuFramer

device = sys.argv[1]
other = "/tmp/modbus-slave-" + os.path.basename(device)
socat = subprocess.Popen(["socat", f"PTY,link={device},raw,echo=0", f"PTY,link={other},raw,echo=0"])
signal.signal(signal.SIGTERM, lambda *_: (socat.terminate(), socat.wait(), os._exit(0)))
while not os.path.exists(other):
    time.sleep(0.05)
co, di, ir = ([int(v) for v in a.split(",")] for a in sys.argv[2:5])
slave = ModbusSlaveContext(co=Block(0, co), di=Block(0, di), ir=Block(0, ir), hr=Block(0, [0] * 10), zero_mode=True)
StartSerialServer(context=ModbusServerContext(slaves={1: slave}, single=False), framer=ModbusRtuFramer, port=other, baudrate=9600)
