Imports System.Threading

''' <summary>
''' Classe per il controllo della comunicazione Modbus RTU su slave.
''' Modbus è un protocollo di comunicazione Master/Slave. Il funzionamento è 
''' 1. Master interroga lo slave
''' 2. Lo slave risponde
''' 
''' +-----------+--------------+.....---++----------+
''' | ADD       |   FUNCTION   |  DATA   | CRC HEX  |
''' +-----------+--------------+.....---++----------+
'''     1B            1B        0-252B      2B
'''
''' La funzione è l'istruzione che richiede lo slave di eseguire (read/write tabella indirizzi), 
''' i dati è il valore che si vuole leggere o scrivere nelle tabelle indirizzi; il comando è su 1 Byte
''' mentre i dati possono variare da 0 a 252 Byte. Il comando non può essere superiore a 256Byte e la 
''' risposta può essere al max 192Byte. La funzione CRC serve a verificare i dati del comando e la risposta. 
'''
''' TABELLE INDIRIZZI :
''' 1. COILS (espresse anche come 0x) - le Coils sono variabili bit che possono essere lette e impostate.
'''    Coil[0x00001-0x09999] 
''' 2. DISCRETE INPUTS (espresse anche come 1x) - variabili bit che possono essere solo lette.
'''    DiscreteInputs[10001-19999]
''' 3. INPUT REGISTERS (espresse come 3x) - 16bit variabili che possono essere solo lette
'''    InputRegisters [30001-39999]
''' 4. HOLDING REGISTERS (espresse come 4x) - 16bit variabili che possono essere lette e impostate
'''    HoldingRegisters [40001-49999]
'''
''' Il tipo di tabella su cui fare la lettura o la scrittura è indicato nella specifica del comando che viene trasmesso.
''' La operazioni che si possono impostare per le tabelle sono: LETTURA o SCRITTURA.
''' </summary>
''' <remarks></remarks>
Public Class clsModbus
    ''' <summary>
    ''' Riferimento alla classe sestione della porta seriale RS232
    ''' </summary>
    ''' <remarks></remarks>
    Private mCom As clsSeriale
    ''' <summary>
    ''' Riferimento alla classe di Gestione del log messaggi
    ''' </summary>
    ''' <remarks></remarks>
    Private mLog As clsLog
    ''' <summary>
    ''' Indirizzo del dispositivo slave
    ''' </summary>
    ''' <remarks></remarks>
    Private mAddress As Integer = 1
    ''' <summary>
    ''' Numero di retry che verifcano in caso di errore di comunicazione
    ''' </summary>
    ''' <remarks></remarks>
    Private mRetry As Integer = 1
    ''' <summary>
    ''' Timeout di risposta
    ''' </summary>
    ''' <remarks></remarks>
    Private mTimeout As Integer = 200

    ''' <summary>
    ''' Stringa di errore - Indirizzo del comando non valido
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_address_not_allowed = "Address not allowed"
    ''' <summary>
    ''' Stringa di errore - Numero di retry non valido
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_retry_not_allowed = "Retries not allowed"
    ''' <summary>
    ''' Stringa di errore - Errore durante la lettura dei registri
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_read_holding_register = "Read Holding Register Error"
    ''' <summary>
    ''' Stringa di errore - Timeout non valido
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_timeout_not_allowed = "Timeout not allowed"
    ''' <summary>
    ''' Stringa di errore - Errore durante scrittura dei registri
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_write_multiple_register = "Write Multiple Register Error"
    ''' <summary>
    ''' Stringa di errore - Errore durante la lettura dei record
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_read_file_record_simple = "Read File Record Simple Error"
    ''' <summary>
    ''' Stringa di errore - Errore durante la scrittura del registro
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_write_single_register = "Write Single Register Error"
    ''' <summary>
    ''' Stringa di errore - Errore durante la scrittura della tabella Coils
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_write_single_coil = "Write Single Coil Error"
    ''' <summary>
    ''' Stringa di errore - Errore durante la scrittura della tabella Coils
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_write_multiple_coils = "Write Multiple Coils Error"
    ''' <summary>
    ''' Stringa di errore - Errore durante la lettura dei registri di ingresso
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_read_input_registers = "Read Input Registers Error"
    ''' <summary>
    ''' Stringa di errore - Errore durante la lettura della tabella Coils
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_read_coils = "Read Coils Error"
    ''' <summary>
    ''' Stringa di errore - Errore durante la lettura della tabella Discrete Inputs
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Modbus_error_read_discrete_inputs = "Read Discrete Inputs Error"

    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Set del riferimento del log 
    ''' </summary>
    ''' <param name="log">riferimento al nuovo oggetto</param>
    ''' <remarks></remarks>
    Public Sub setLog(ByRef log As clsLog)
        mLog = log
    End Sub

#Region "PROPERTY"
    ''' <summary>
    ''' Proprietà dell'indirizzo della slave
    ''' </summary>
    ''' <value>indirizzo dello slave</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Address() As Integer
        Get
            Return mAddress
        End Get
        Set(ByVal Value As Integer)
            ' Address 0 is the Modbus broadcast address, to which slaves send no reply, so every
            ' request then runs through all attempts and returns an empty array.
            If Value >= 0 And Value <= 254 Then
                mAddress = Value
            Else
                Throw New ApplicationException(Modbus_error_address_not_allowed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Proprietà del numero di retry
    ''' </summary>
    ''' <value>numero di retry per la slave</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property nRetry() As Integer
        Get
            Return mRetry
        End Get
        Set(ByVal Value As Integer)
            ' This counts total attempts, not extra retries: 1 means one send and no resend, and 9
            ' is the ceiling.
            If Value > 0 And Value < 10 Then
                mRetry = Value
            Else
                Throw New ApplicationException(Modbus_error_retry_not_allowed)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Proprietà del timeout di risposta
    ''' </summary>
    ''' <value>Numero di millisecondi da attendere per la risposta della slave</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Timeout() As Integer
        Get
            Return mTimeout
        End Get
        Set(ByVal Value As Integer)
            ' The reply is polled in 100 ms steps, so a value below 100 still allows exactly one
            ' read of the port before giving up.
            If Value > 0 Then
                mTimeout = Value
            Else
                Throw New ApplicationException(Modbus_error_timeout_not_allowed)
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Setta il riferimento alla classe della porta seriale
    ''' </summary>
    ''' <param name="com">riferimento alla porta seriale</param>
    ''' <remarks></remarks>
    Public Sub Modbus_setSerial(ByRef com As clsSeriale)
        ' Must be set before the first read or write, since Send_Request uses mCom with no null
        ' check.
        mCom = com
    End Sub

    ''' <summary>
    ''' Legge i registri contenuti lo slave
    ''' </summary>
    ''' <param name="startRegister">indirizzo del primo registro da leggere</param>
    ''' <param name="nRegister">numero di registri da leggere</param>
    ''' <returns>un vettore di Integer con i registri letti</returns>
    ''' <remarks></remarks>
    Public Function Read_Holding_Registers(ByVal startRegister As Integer, ByVal nRegister As Integer) As Integer()
        Dim arrRequest(5) As Byte
        Dim arrReply() As Byte
        Dim retValue() As Integer

        'Controllo corretta formazione dei parametri
        If startRegister >= 0 And startRegister <= 65535 And nRegister >= 1 And nRegister <= 125 Then
            'FORMA DEL COMANDO
            arrRequest(0) = mAddress                    'ADDRESS SLAVE    (1-2-3-...-254)
            arrRequest(1) = 3                           'FUNCTION = 3    (3)
            arrRequest(2) = startRegister >> 8          'HIGH   (0-255)
            arrRequest(3) = startRegister And &HFF      'LOW    (0-255)
            arrRequest(4) = 0
            ' The high byte stays 0 because the 125 limit fits in one byte. 125 registers give 250
            ' data bytes, a 255-byte reply with address, function, count and CRC.
            arrRequest(5) = nRegister                   'NREG TO READ (1-125)

            'Send & Receive
            arrReply = Send_Request(arrRequest, 2 + nRegister * 2)

            'Parser della risposta
            If arrReply.Length > 0 Then
                ' An empty reply means every attempt timed out or failed CRC, or the slave sent an
                ' exception. The caller gets a zero-length array and can tell the exception case
                ' from modbus_exception.
                ReDim retValue(nRegister - 1)
                For n As Integer = 0 To nRegister - 1
                    ' Data starts at index 3, after address, function and byte count. Each
                    ' register is big-endian and unsigned: bytes &H01 &H2C give 300, and values
                    ' above 32767 are not sign-extended.
                    retValue(n) = arrReply(3 + (n * 2)) * 256 + arrReply(4 + (n * 2))
                Next
            Else
                ReDim retValue(-1)
            End If

            'Return risultati
            Return retValue
        Else
            ' Out-of-range parameters throw before anything is sent.
            Throw New ApplicationException(Modbus_error_read_holding_register)
        End If
    End Function

    ''' <summary>
    ''' Legge i registri dalla tabella Coils
    ''' </summary>
    ''' <param name="startRegister">indirizzo del primo registro</param>
    ''' <param name="nCoils">numero di coils da leggere</param>
    ''' <returns>Un vettore di Byte contente i coils letti</returns>
    ''' <remarks></remarks>
    Public Function Read_Coils(ByVal startRegister As Integer, ByVal nCoils As Integer) As Byte()
        Dim arrRequest(5) As Byte
        Dim arrNCoils As Integer
        Dim arrReply() As Byte

        ' Verifica validità degli input
        If startRegister >= 0 And startRegister <= 65535 And nCoils >= 1 And nCoils <= 2000 Then
            'FORMA DEL COMANDO
            arrRequest(0) = mAddress                        'ADDRESS SLAVE    (1-2-3-...-254)
            arrRequest(1) = 1                               'FUNCTION = 1    (1)
            arrRequest(2) = startRegister >> 8              'HIGH HoldingRegister (0-255)
            arrRequest(3) = startRegister And &HFF          'LOW  HoldingRegister (0-255)
            arrRequest(4) = nCoils >> 8                     'HIGH NCoils
            ' Unlike the register reads, up to 2000 coils need both bytes of the quantity.
            arrRequest(5) = nCoils And &HFF                 'LOW  NCoils

            'Send & Receive
            arrNCoils = nCoils \ 8
            ' Round up to whole bytes: 10 coils need 2 data bytes, so len is 4 and the reply is 7
            ' bytes.
            If (nCoils Mod 8) <> 0 Then arrNCoils = arrNCoils + 1
            arrReply = Send_Request(arrRequest, 2 + arrNCoils)

            ' The raw reply is returned, including address, function, byte count and CRC. Coil
            ' states start at index 3, with the first coil in the least significant bit.
            Return arrReply
        Else
            Throw New ApplicationException(Modbus_error_read_coils)
        End If
    End Function

    ''' <summary>
    ''' Legge i registri dalla tabella Discrete Inputs
    ''' </summary>
    ''' <param name="startRegister">indirizzo del primo registro</param>
    ''' <param name="nInputs">numero di inputs</param>
    ''' <returns>Vettore di Byte contente nInputs valori</returns>
    ''' <remarks></remarks>
    Public Function Read_Discrete_Inputs(ByVal startRegister As Integer, ByVal nInputs As Integer) As Byte()
        Dim arrRequest(5) As Byte
        Dim arrNInputs As Integer
        Dim arrReply() As Byte

        ' Verifica validità degli input
        If startRegister >= 0 And startRegister <= 65535 And nInputs >= 1 And nInputs <= 2000 Then
            'FORMA DEL COMANDO
            arrRequest(0) = mAddress                        'ADDRESS SLAVE    (1-2-3-...-254)
            arrRequest(1) = 2                               'FUNCTION = 2    (2)
            arrRequest(2) = startRegister >> 8              'HIGH HoldingRegister (0-255)
            arrRequest(3) = startRegister And &HFF          'LOW  HoldingRegister (0-255)
            arrRequest(4) = nInputs >> 8                    'HIGH nInputs
            arrRequest(5) = nInputs And &HFF                'LOW  nInputs

            'Send & Receive
            arrNInputs = nInputs \ 8
            ' Round up to whole bytes, as in Read_Coils.
            If (nInputs Mod 8) <> 0 Then arrNInputs = arrNInputs + 1
            arrReply = Send_Request(arrRequest, 2 + arrNInputs)

            ' Raw reply as in Read_Coils: input states start at index 3, first input in the least
            ' significant bit.
            Return arrReply
        Else
            Throw New ApplicationException(Modbus_error_read_discrete_inputs)
        End If
    End Function

    ''' <summary>
    ''' Legge nRegister registri a partire da startRegister
    ''' </summary>
    ''' <param name="startRegister">indirizzo del primo registro</param>
    ''' <param name="nRegister">numero di registri da leggere</param>
    ''' <returns>il valore in registri da Slave</returns>
    ''' <remarks></remarks>
    Public Function Read_Input_Registers(ByVal startRegister As Integer, ByVal nRegister As Integer) As Integer()
        Dim arrRequest(5) As Byte
        Dim arrReply() As Byte
        Dim retValue() As Integer

        'Controllo corretta formazione dei parametri
        If startRegister >= 0 And startRegister <= 65535 And nRegister >= 1 And nRegister <= 125 Then
            'FORMA DEL COMANDO
            arrRequest(0) = mAddress                    'ADDRESS SLAVE    (1-2-3-...-254)
            arrRequest(1) = 4                           'FUNCTION = 4    (4)
            arrRequest(2) = startRegister >> 8          'HIGH   (0-255)
            arrRequest(3) = startRegister And &HFF      'LOW    (0-255)
            arrRequest(4) = 0
            arrRequest(5) = nRegister                   'NREG TO READ (1-125)

            'Send & Receive
            arrReply = Send_Request(arrRequest, 2 + nRegister * 2)
            If arrReply.Length > 0 Then
                ReDim retValue(nRegister - 1)
                For n As Integer = 0 To nRegister - 1
                    ' Same layout as Read_Holding_Registers: data from index 3, big-endian,
                    ' unsigned.
                    retValue(n) = arrReply(3 + (n * 2)) * 256 + arrReply(4 + (n * 2))
                Next
            Else
                ReDim retValue(-1)
            End If

            'Return risultati
            Return retValue
        Else
            Throw New ApplicationException(Modbus_error_read_input_registers)
        End If
    End Function

    '<<< funzione non testata >>>
    'FUNCTION = 20
    'aN = nRecord*2*4
    'C_1 = aN + 5
    Public Function Read_File_Record_Simple(ByVal FileNumber As Integer, _
                                            ByVal RecordNumber As Integer, _
                                            ByVal Nrecord As Integer) As Integer()

        Dim arrRequest(9) As Byte
        Dim arrReply() As Byte
        Dim retValue() As Integer

        'Controllo corretta formazione dei parametri
        If FileNumber >= 0 And FileNumber <= 65535 And RecordNumber >= 0 And RecordNumber <= 65535 Then
            'FORMA DEL COMANDO
            arrRequest(0) = mAddress                        'ADDRESS SLAVE    (1-2-3-...-254)
            arrRequest(1) = 20                              'FUNCTION = 20
            ' Byte count 7 covers the single sub-request that follows: reference type 6, then file
            ' number, record number and record length, two bytes each.
            arrRequest(2) = &H7
            arrRequest(3) = &H6
            arrRequest(4) = FileNumber >> 8
            arrRequest(5) = FileNumber And 255
            arrRequest(6) = RecordNumber >> 8
            arrRequest(7) = RecordNumber And 255
            arrRequest(8) = Nrecord >> 8
            arrRequest(9) = Nrecord And 255

            'Send & Receive
            arrReply = Send_Request(arrRequest, 4 + Nrecord * 2)
            If arrReply.Length > 0 Then
                ReDim retValue(Nrecord - 1)
                For n As Integer = 0 To Nrecord - 1
                    retValue(n) = arrReply(5 + (n * 2)) * 256 + arrReply(6 + (n * 2))
                Next
            Else
                ReDim retValue(-1)
            End If

            'Return risultati
            Return retValue
        Else
            Throw New ApplicationException(Modbus_error_read_file_record_simple)
        End If
    End Function

    ''' <summary>
    ''' Scrive un registro nella slave
    ''' </summary>
    ''' <param name="Register">il registro da scrivere</param>
    ''' <param name="Value">il valore scritto</param>
    ''' <returns>la risposta della salve</returns>
    ''' <remarks></remarks>
    Public Function Write_Single_Register(ByVal Register As Integer, ByVal Value As Integer) As Byte()
        Dim arrRequest(5) As Byte
        Dim arrReply() As Byte

        ' Verifica validità dell'input
        If Register >= 0 And Register <= 65535 And Value >= 0 And Value <= 65535 Then
            'COMANDO FUNZIONE 6 (WRITE SINGLE REGISTER)
            arrRequest(0) = mAddress                        'ADDRESS SLAVE
            ' A normal reply echoes the 6 request bytes plus CRC, 8 bytes, which matches the len 5
            ' passed below plus 3.
            arrRequest(1) = 6                               'FUNCTION = 6
            arrRequest(2) = Register >> 8
            arrRequest(3) = Register And 255
            arrRequest(4) = Value >> 8
            arrRequest(5) = Value And 255
            'Send & Receive
            arrReply = Send_Request(arrRequest, 5)
            ' Either the 8-byte echo or an empty array.
            Return arrReply
        Else
            'errore
            Throw New ApplicationException(Modbus_error_write_single_register)
        End If
    End Function

    ''' <summary>
    ''' Scrive multipli registri nello slave
    ''' </summary>
    ''' <param name="startRegister">rIndirizzo di partenza nella tabella</param>
    ''' <param name="nRegister">numero di registri da scrivere</param>
    ''' <param name="Values">il buffer dei Valori da scrivere</param>
    ''' <returns>la risposta della Riposta della Slave</returns>
    ''' <remarks></remarks>
    Public Function Write_Multiple_Register(ByVal startRegister As Integer, ByVal nRegister As Integer, ByRef Values() As Integer) As Byte()
        Dim arrRequest(6) As Byte
        Dim arrReply() As Byte

        ' Verifica validità dell'input
        If startRegister >= 0 And startRegister <= 65535 And nRegister >= 1 And nRegister <= 123 Then
            'COMANDO FUNZIONE 16 (WRITE MULTIPLE REGISTERS)
            arrRequest(0) = mAddress                        'ADDRESS SLAVE
            arrRequest(1) = 16
            arrRequest(2) = startRegister >> 8             'High startRegister
            arrRequest(3) = startRegister And 255          'Low  startRegister
            arrRequest(4) = nRegister >> 8                 'High nRegister
            arrRequest(5) = nRegister And 255              'Low  nRegister
            ' 123 registers give 246 data bytes and a 255-byte frame with CRC, within the 256-byte
            ' limit.
            arrRequest(6) = nRegister * 2                  'Byte addizionali
            ' Occorre riallocare l'array per i dati addizionali
            ReDim Preserve arrRequest(5 + 1 + nRegister * 2)
            ' Occorre aggiungere i dati in formato Modbus
            For n As Integer = 0 To nRegister - 1
                ' After the ReDim the request holds 7 header bytes plus 2 per register: for 3
                ' registers, 13 bytes, or 15 with CRC. Values needs at least nRegister elements,
                ' each in 0-65535, or the conversion to Byte overflows.
                arrRequest(7 + n * 2) = CInt(Values(n) >> 8)    'High Value
                arrRequest(8 + n * 2) = CInt(Values(n) And 255) 'Low Value
            Next
            'Send & Receive
            arrReply = Send_Request(arrRequest, 5)
            ' The reply echoes address, function, start and quantity with CRC, or is empty.
            Return arrReply
        Else
            'errore
            Throw New ApplicationException(Modbus_error_write_multiple_register)
        End If
    End Function

    ''' <summary>
    ''' Scrive una coil all'interno dello slave
    ''' </summary>
    ''' <param name="Register">il registro che si vuole interpellare</param>
    ''' <param name="Value">il valore che si vuole scrivere</param>
    ''' <returns>l'input dello slave</returns>
    ''' <remarks></remarks>
    Public Function Write_Single_Coil(ByVal Register As Integer, ByVal Value As Integer) As Byte()
        Dim arrRequest(5) As Byte
        Dim arrReply() As Byte

        ' Verifica validità dell'input
        If Register >= 0 And Register <= 65535 And (Value = 0 Or Value = &HFF00) Then
            'COMANDO FUNZIONE 5 (WRITE SINGLE COIL)
            arrRequest(0) = mAddress                        'ADDRESS SLAVE
            ' 0 sets the coil OFF and &HFF00 sets it ON; the check above admits only these two.
            arrRequest(1) = 5                               'FUNCTION
            arrRequest(2) = Register >> 8                   'High Register
            arrRequest(3) = Register And 255                'Low  Register
            arrRequest(4) = Value >> 8                      'High Value
            arrRequest(5) = Value And 255                   'Low  Register Value
            'Send & Receive
            arrReply = Send_Request(arrRequest, 5)
            Return arrReply
        Else
            'errore
            Throw New ApplicationException(Modbus_error_write_single_coil)
        End If
    End Function

    ''' <summary>
    ''' Scrive multipli coil nello slave
    ''' </summary>
    ''' <param name="startRegister">rIndirizzo di partenza nella tabella</param>
    ''' <param name="nCoils">numero di coils da scrivere</param>
    ''' <param name="Values">i valori dei registri</param>
    ''' <returns>la risposta dello slave</returns>
    ''' <remarks></remarks>
    Public Function Write_Multiple_Coils(ByVal startRegister As Integer, ByVal nCoils As Integer, ByRef Values() As Byte) As Byte()
        Dim arrRequest(6) As Byte
        Dim arrNCoils As Integer
        Dim arrReply() As Byte

        ' Verifica validità dell'input
        If startRegister >= 0 And startRegister <= 65535 And nCoils >= 1 And nCoils <= 1968 Then
            'COMANDO FUNZIONE 15 (WRITE MULTIPLE COILS)
            arrRequest(0) = mAddress                        'ADDRESS SLAVE
            arrRequest(1) = 15
            arrRequest(2) = startRegister >> 8             'High startRegister
            arrRequest(3) = startRegister And 255          'Low  startRegister
            arrRequest(4) = nCoils >> 8                    'High nCoils
            arrRequest(5) = nCoils And 255                 'Low  nCoils
            'BYTES TO WRITE
            arrNCoils = nCoils \ 8
            If (nCoils Mod 8) <> 0 Then arrNCoils = arrNCoils + 1
            ' 1968 coils pack into 246 bytes, keeping the frame at 255 bytes with CRC.
            arrRequest(6) = arrNCoils
            ' Occorre riallocare l'array per i dati addizionali
            ReDim Preserve arrRequest(5 + 1 + arrNCoils)
            ' Occorre aggiungere i dati in formato Modbus (esadecimali)
            For n As Integer = 0 To arrNCoils - 1
                ' Values needs at least the rounded-up byte count. Bit 0 of Values(0) is the coil
                ' at startRegister.
                arrRequest(7 + n) = Values(n)
            Next
            'Send & Receive
            arrReply = Send_Request(arrRequest, 5)
            Return arrReply
        Else
            'errore
            Throw New ApplicationException(Modbus_error_write_multiple_coils)
        End If
    End Function

    ''' <summary>
    ''' Funzione privata che invia la richiesta di serie porta Modbus Seriale
    ''' </summary>
    ''' <param name="pbytMessaggio">buffer contente dati da inviare</param>
    ''' <param name="len">lunghezza teorica attesa del messaggio di ritorno</param>
    ''' <returns>bytes contenenti il buffer di ritorno</returns>
    ''' <remarks></remarks>
    Private Function Send_Request(ByVal pbytMessaggio As Byte(), ByVal len As Integer) As Byte()
        Dim arrCRC(2) As Byte
        ' The port is opened on first use and left open.
        If mCom.Serial_isOpen = False Then mCom.Serial_Open()
        'I comandi modbus hanno un formato standardizzato che prevede di terminare con il CRC (2 Byte) 
        arrCRC = CRC_16(pbytMessaggio)
        ' ReDim on the ByVal parameter rebinds only this local array, so the caller's request
        ' buffer does not gain the CRC.
        ReDim Preserve pbytMessaggio(pbytMessaggio.Length + 1)
        ' The CRC low byte goes first on the wire, as Modbus RTU requires.
        pbytMessaggio(pbytMessaggio.Length - 2) = CByte(arrCRC(0))
        pbytMessaggio(pbytMessaggio.Length - 1) = CByte(arrCRC(1))
        Return Send_MODBUS(pbytMessaggio, len)
    End Function

    ''' <summary>
    ''' Invio dei comandi posti in pbytComando MODBUS teoricamente devono attendere risposta
    ''' in termini di CRC ecc.. se corretti parsa la risposta per restituire il valore necessario
    ''' </summary>
    ''' <param name="pbytComando">comando da inviare</param>
    ''' <param name="len">lunghezza attesa della risposta</param>
    ''' <returns>dati parsati</returns>
    ''' <remarks></remarks>
    Private Function Send_MODBUS(ByVal pbytComando() As Byte, ByVal len As Integer) As Byte()
        Dim pbytRisposta() As Byte = {}
        Dim nRetry As Integer = 1
        Dim Timezero As DateTime
        Dim Timeout As Boolean
        Dim NumReceive As Integer
        ' Cleared on every exchange, so modbus_exception describes only the most recent call.
        lastException = {}

        ' mRetry is the total number of sends.
        Do While Not nRetry > mRetry
            If Not mLog Is Nothing Then
                Dim TestLog As String = ""
                For i As Integer = 0 To pbytComando.Length - 1
                    TestLog = TestLog & "0x" & pbytComando(i).ToString("X2") & " "
                Next
                mLog.addEvent("Modbus Send [" & nRetry.ToString & "] : --> " & TestLog)
            End If

            'Compositore dati da inviare su seriale
            mCom.Serial_Send(pbytComando)

            'Aspetta Risposta
            Timezero = Now
            ' The clock starts once Serial_Send returns.
            Timeout = False
            NumReceive = 0
            ' Each attempt starts with an empty buffer, so bytes from a failed attempt are not
            ' mixed into the next check.
            ReDim pbytRisposta(-1)
            Do While True
                ' Sleeping first gives the slave time to answer. Because of this step, the real
                ' wait can run up to about 100 ms past mTimeout.
                Thread.Sleep(100)
                Dim arrRisposta() As Byte
                arrRisposta = mCom.Serial_Receive()

                If arrRisposta.Length > 0 Then
                    ReDim Preserve pbytRisposta(NumReceive + (arrRisposta.Length - 1))
                    For n As Integer = 0 To arrRisposta.Length - 1
                        pbytRisposta((n + NumReceive)) = arrRisposta(n)
                    Next
                    NumReceive = NumReceive + arrRisposta.Length

                    If NumReceive > 1 Then
                        ' An exception reply has the function code's high bit set and a single
                        ' code byte, 5 bytes with CRC.
                        If pbytRisposta(1) And &H80 Then        'Exception 0-0-A-B-C
                            If NumReceive >= 5 Then Exit Do
                        Else
                            ' len excludes the address and CRC: for 10 holding registers len is 22
                            ' and the loop stops at 25 bytes.
                            If NumReceive >= (len + 3) Then Exit Do    '1:Slave - 2:Function - ... - 4:CRC - 5:CRC
                        End If
                    End If
                End If

                ' Checked after the read, so a reply completed by the last read is accepted rather
                ' than timed out.
                If (Now.Subtract(Timezero).TotalMilliseconds > mTimeout) Then
                    Timeout = True
                    Exit Do
                End If
            Loop

            ' A timeout discards any partial data and uses up one attempt.
            If Timeout = True Then
                nRetry = nRetry + 1
            Else
                If Not mLog Is Nothing Then
                    Dim TestLog As String = ""
                    For i As Integer = 0 To pbytRisposta.Length - 1
                        TestLog = TestLog & "0x" & pbytRisposta(i).ToString("X2") & " "
                    Next
                    mLog.addEvent("Modbus Receive [" & nRetry.ToString & "] : <-- " & TestLog)
                End If
                ' Reaching here means at least 5 bytes arrived, so Check_CRC always has a CRC to
                ' strip.
                If Check_CRC(pbytRisposta) Then
                    If Not mLog Is Nothing Then
                        mLog.addEvent("Modbus Receive : CRC OK")
                    End If
                    ' An exception reply with valid CRC is final. No further attempt is made, the
                    ' frame is copied into lastException, and the caller gets an empty array.
                    If pbytRisposta(1) And 128 Then
                        ReDim lastException(pbytRisposta.Length - 1)
                        For i As Integer = 0 To pbytRisposta.Length - 1
                            lastException(i) = pbytRisposta(i)
                        Next
                    Else
                        Return pbytRisposta
                    End If
                    Exit Do
                Else
                    ' A CRC mismatch uses up an attempt and the same request is sent again.
                    nRetry = nRetry + 1
                End If
            End If
        Loop

        ' Reached after all attempts failed or after an exception reply.
        ReDim pbytRisposta(-1)
        Return pbytRisposta
    End Function

    ''' <summary>
    ''' Calcolo del CRC16 con Algoritmo suggerito da Libreria scritta in Assembler 
    ''' </summary>
    ''' <param name="pbytModbus">messaggio Modbus per il quale effettuare il calcolo</param>
    ''' <returns>una coppia di byte con il CRC16</returns>
    ''' <remarks></remarks>
    Private Function CRC_16(ByVal pbytModbus() As Byte) As Byte()
        Dim uchCRCHi As Long    ' Byte alto del CRC 16
        Dim uchCRCLo As Long    ' Byte basso del CRC 16
        Dim i As Integer
        Dim intLoop As Integer
        Dim tempCarry As Boolean
        Dim pbytCRC(1) As Byte
        ' Calcolo della lunghezza della stringa su cui calcolare il CRC
        intLoop = pbytModbus.Length
        ' Inizializzazione del valore del CRC a 65535 (&HFFFF) e del LSB = 1 del Polinomio
        uchCRCLo = &HFFFF
        ' uchCRCLo holds the whole 16-bit CRC, starting at &HFFFF, and uchCRCHi holds the
        ' reflected polynomial &HA001.
        uchCRCHi = &HA001
        ' Ciclo per il calcolo del CRC del vettore
        For i = 0 To intLoop - 1
            ' Applica la OR esclusiva della variabile alla variabile.
            Dim byt As Byte = pbytModbus(i)
            uchCRCLo = uchCRCLo Xor byt
            ' Calcolo del valore del CRC16
            For ni As Integer = 1 To 8
                tempCarry = (uchCRCLo And &H1)  ' Test LSB = 1
                ' Integer division by 2 on this non-negative Long is a right shift; the value
                ' never leaves 16 bits.
                uchCRCLo = uchCRCLo \ 2         ' Shift del dato verso destra di 1 bit
                If tempCarry Then               ' Se LSB = 1
                    uchCRCLo = uchCRCLo Xor uchCRCHi    ' Or esclusivo con costante Polinomio
                End If
            Next
        Next
        ' Conversione decimale - esadecimale in vettore di byte
        ' <!> hex <=> dec soli ultimi due cifre Esa, Deci solo le prime 3!!
        pbytCRC(0) = uchCRCLo Mod 256       ' Byte LO hex
        ' This is CRC-16/MODBUS: the ASCII bytes "123456789" give &H4B37, stored as pbytCRC(0) =
        ' &H37 and pbytCRC(1) = &H4B.
        pbytCRC(1) = uchCRCLo \ 256         ' Byte HI hex
        Return pbytCRC
    End Function

    ''' <summary>
    ''' Calcola il CRC16 di inputModbus e verifica quanto ritornato
    ''' </summary>
    ''' <param name="pbytInputModbus">messaggio Modbus ricevuto da verificare</param>
    ''' <returns>true se il crc è corretto false altrimenti</returns>
    ''' <remarks></remarks>
    Private Function Check_CRC(ByVal pbytInputModbus() As Byte) As Boolean
        Dim pbytCRCmod(1) As Byte
        Dim pbytCRCinp(1) As Byte
        Dim intLen As Long

        intLen = pbytInputModbus.Length
        ' Send_MODBUS only calls this with 5 or more bytes; fewer than 3 would fail on these
        ' indexes.
        pbytCRCmod(0) = pbytInputModbus(intLen - 2)         ' Estrazione parte bassa CRC 
        pbytCRCmod(1) = pbytInputModbus(intLen - 1)         ' Estrazione parte alta CRC
        ' ReDim rebinds only the local parameter, so the caller's reply keeps its CRC bytes.
        ReDim Preserve pbytInputModbus(intLen - 3)          ' Troncamento del CRC
        pbytCRCinp = CRC_16(pbytInputModbus)                ' Calcolo del CRC

        ' Verifica correttezza CRC
        If pbytCRCmod(0) = pbytCRCinp(0) And pbytCRCmod(1) = pbytCRCinp(1) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Lettura dell'ultima eccezione ricevuta dallo slave
    ''' </summary>
    ''' <value></value>
    ''' <returns>un vettore di byte contenente l'ultima risposta di eccezione ricevuta dallo slave</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property modbus_exception() As Byte()
        Get
            ' Nothing before the first request, and zero-length after a call with no exception
            ' reply. Otherwise it holds the full exception frame with CRC, where byte 2 is the
            ' exception code.
            Return lastException
        End Get
    End Property
    ''' <summary>
    ''' Vetore di byte che salva l'ultima eccezione lanciata dalla slave nell'ultima chiamata
    ''' </summary>
    ''' <remarks></remarks>
    Private lastException() As Byte

End Class
