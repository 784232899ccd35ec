''' <summary>
''' Builds fixed-size request frames, exchanges them with a remote device and unpacks the
''' identification and authentication replies into the public clsCtrObj fields. The link is the
''' serial port or, when Sms is set, a modem. Every request is built the same way: ctr_packet_init
''' fills the frame, and ctr_set_header writes the address, operator/profile and function bytes. The
''' password and payload follow, and ctr_packet_end adds two CRCs. Send_Request then sends the
''' frame, and Send_CTR waits for a reply of equal length that CTR_packet_is_valid accepts.
''' CTR_setSerial must be called before any request, and handshaking runs identification before
''' authentication.
''' </summary>
Public Class clsCTR

#Region "dichiarazione proprieta private pubbliche"
    ''' <summary>
    ''' The first three value bytes are copied into every request header, and they must match bytes
    ''' 1-3 of every reply.
    ''' </summary>
    Public mAddress As New clsCtrObj.Add
    ''' <summary>
    ''' The constructor fills this with 16 random bytes. It is sent in the identification request
    ''' and is combined with ProfileKey to make the authentication MAC.
    ''' </summary>
    Public mPuk_c As New clsCtrObj.PUK_C
    ''' <summary>
    ''' Holds a fixed 16-byte table until processIdentification replaces it with reply bytes 57-72.
    ''' Those bytes are then used to check the device MAC.
    ''' </summary>
    Public mPuk_s As New clsCtrObj.PUK_S
    Public mPDR As New clsCtrObj.PDR
    Public mALL_PA As New clsCtrObj.ALL_PA
    Public mNCG As New clsCtrObj.NCG
    Public mEmsize As New clsCtrObj.EMsize
    ''' <summary>
    ''' Receives reply bytes 73-76, which processIdentification compares against mac_compute(mPuk_s,
    ''' ProfileKey).
    ''' </summary>
    Public mMAC As New clsCtrObj.MAC
    Public mAn_CONT As New clsCtrObj.An_CONT
    Public mData_OraL As New clsCtrObj.Data_OraL
    Public mOL As New clsCtrObj.OL
    Public mShift As New clsCtrObj.Shift
    Public mDiagn As New clsCtrObj.Diagn
    Public mDiagnRS_g As New clsCtrObj.DiagnRS_g
    Public mDiagnRS_pf As New clsCtrObj.DiagnRS_pf
    Public mOFG As New clsCtrObj.OFG
    Public mNEM As New clsCtrObj.NEM
    Public mSD As New clsCtrObj.SD
    Public mID_PT As New clsCtrObj.ID_PT
    Public mID_SFTW As New clsCtrObj.ID_SFTW

    Public mF_RDEF As New clsCtrObj.F_RDEF

    Public mP As New clsCtrObj.P
    Public mP_15 As New clsCtrObj.P_15
    Public mP_h As New clsCtrObj.P_h
    Public mT As New clsCtrObj.T
    Public mT_15 As New clsCtrObj.T_15
    Public mT_h As New clsCtrObj.T_h
    Public mC As New clsCtrObj.Z1
    Public mZ As New clsCtrObj.Z
    Public mZ_15 As New clsCtrObj.Z_15
    Public mZ1 As New clsCtrObj.Z1
    Public mZb As New clsCtrObj.Zb

    Public mQcb_g As New clsCtrObj.Qcb_max_g
    Public mQcb_m As New clsCtrObj.Qcb_max_m

    Public mQm_15 As New clsCtrObj.Qm_15
    Public mQm_1h As New clsCtrObj.Qm_1h
    Public mVm_g As New clsCtrObj.Vm_g

    Public mQb_15 As New clsCtrObj.Qb_15
    Public mQb_h As New clsCtrObj.Qb_h
    Public mQbc As New clsCtrObj.Qbc
    Public mVb_g As New clsCtrObj.Vb_g

    Public mQcm_max_g As New clsCtrObj.Qcb_max_g
    Public mQcm_max_m As New clsCtrObj.Qcb_max_m

    Public mTot_Vcor_f1 As New clsCtrObj.Tot_Vcor_f1
    Public mTot_Vcor_f2 As New clsCtrObj.Tot_Vcor_f2
    Public mTot_Vcor_f3 As New clsCtrObj.Tot_Vcor_f3
    Public mTot_Vpre_f1 As New clsCtrObj.Tot_Vpre_f1
    Public mTot_Vpre_f2 As New clsCtrObj.Tot_Vpre_f2
    Public mTot_Vpre_f3 As New clsCtrObj.Tot_Vpre_f3

    Public mQnom_max As New clsCtrObj.Qnom_max
    Public mTot_Vm_g As New clsCtrObj.Tot_Vm_g
    Public mTot_Vb_g As New clsCtrObj.Tot_Vb_g
    Public mTot_Vb_pf As New clsCtrObj.Tot_Vb_pf

    Public mTot_Vme As New clsCtrObj.Tot_Vme
    Public mTot_Vme_g As New clsCtrObj.Tot_Vme_g
    Public mTot_Vme_pf As New clsCtrObj.Tot_Vme_pf
    Public mTot_Vme_f1 As New clsCtrObj.Tot_Vme_f1
    Public mTot_Vme_f2 As New clsCtrObj.Tot_Vme_f2
    Public mTot_Vme_f3 As New clsCtrObj.Tot_Vme_f3
    Public mTot_Vme_pf_f1 As New clsCtrObj.Tot_Vme_pf_f1
    Public mTot_Vme_pf_f2 As New clsCtrObj.Tot_Vme_pf_f2
    Public mTot_Vme_pf_f3 As New clsCtrObj.Tot_Vme_pf_f3
    Public mP_i As New clsCtrObj.P_i
    Public mImp_Vm As New clsCtrObj.Imp_Vm
    Public mTot_Vb As New clsCtrObj.Tot_Vb
    Public mTot_Vm As New clsCtrObj.Tot_Vm

    Public mPb As New clsCtrObj.Pb
    Public mTb As New clsCtrObj.Tb
    Public mCO_2_i As New clsCtrObj.CO_2_i
    Public mPCS_i As New clsCtrObj.PCS_i
    Public mrbgas_i As New clsCtrObj.rbgas_i
    Public mH_2_i As New clsCtrObj.H_2_i

    Public mC_Servizi As New clsCtrObj.C_Servizi
    Public mNtlf_C_1 As New clsCtrObj.Ntlf_C_1
    Public mNtlf_S_1 As New clsCtrObj.Ntlf_S_1

    Public mWU As New clsCtrObj.WU
    Public mPTXS_SMS As New clsCtrObj.PTXS_SMS
    Public mPTXS_DATI_TLG As New clsCtrObj.PTXS_DATI_TLG

    Public mSpont_1 As New clsCtrObj.Spont_1
    Public mSpont_2 As New clsCtrObj.Spont_2
    Public mMet_sp_Z As New clsCtrObj.Met_sp_Z

    Public mConf_P_ As New clsCtrObj.Conf_P_
    Public mConf_T_ As New clsCtrObj.Conf_T_
    Public mConf_DO_1 As New clsCtrObj.Conf_DO_1

    Public mPT_cor As New clsCtrObj.PT_cor
#End Region

    Public mObjectList As New ArrayList

    ''' <summary>
    ''' Assigned only through CTR_setSerial. Send_Request dereferences it, so a request made before
    ''' that call throws NullReferenceException.
    ''' </summary>
    Dim mCom As clsSeriale
    ''' <summary>
    ''' Used only when mSMS is True; Send_CTR hands it mCom before each SMS send.
    ''' </summary>
    Dim mModem As New clsModem
    ''' <summary>
    ''' Optional; when it is Nothing, Send_CTR skips the hex dumps of sent and received frames.
    ''' </summary>
    Dim mLog As clsLog

    ''' <summary>
    ''' Packed into the low three bits of header byte 4; the Profile setter keeps it in 0-3.
    ''' </summary>
    Dim mProfile As Byte = 0
    ''' <summary>
    ''' Shifted left by three into header byte 4. The OperatorID setter keeps it in 0-8, so the
    ''' packed byte stays below 128 and never reaches the bit that send_execute_function sets for
    ''' long frames.
    ''' </summary>
    Dim mOperatorID As Byte = 0
    ''' <summary>
    ''' Eight-byte key that stays all zero until ProfileKey is set; mac_compute combines it with
    ''' each PUK.
    ''' </summary>
    Dim mProfileKey(7) As Byte
    ''' <summary>
    ''' These six bytes go into offsets 11-16 of register, query and execute requests, and the
    ''' Password setter right-aligns new values into them.
    ''' </summary>
    Dim mPassword() As Byte = {&H0, &H0, &H0, &H0, &H0, &H1}

    ''' <summary>
    ''' Twenty zero bytes by default; the WakeUP setter replaces the array without checking its
    ''' length.
    ''' </summary>
    Dim mWakeUp(19) As Byte
    ''' <summary>
    ''' Number of send attempts Send_CTR makes (1-9 through nRetry); only a timeout moves on to the
    ''' next attempt.
    ''' </summary>
    Dim mRetry As Integer = 1
    ''' <summary>
    ''' Milliseconds Send_CTR waits for a full reply after each send; with 100 ms polling, the
    ''' default allows about two reads.
    ''' </summary>
    Dim mTimeout As Integer = 200
    Dim mSMS As Boolean = False
    Dim mPhoneNumber As String

    ''' <summary>
    ''' Maps 16-bit object identifiers to their names. Dictionary.Add throws ArgumentException on a
    ''' repeated key, so every identifier added in the constructor must be unique.
    ''' </summary>
    Public objectList As New Dictionary(Of UShort, String)

    Public Shared CTR_error_address_not_allowed = "Address not allowed"
    Public Shared CTR_error_profile_not_allowed = "Profile not allowed"
    Public Shared CTR_error_operator_not_allowed = "Operator not allowed"
    Public Shared CTR_error_wakeup_not_allowed = "Invalid wake up string"
    Public Shared CTR_error_Identification = "Error during identification"
    Public Shared CTR_error_Authentication = "Error during authentication"
    Public Shared CTR_error_retry_not_allowed = "Retries not allowed"
    Public Shared CTR_error_timeout_not_allowed = "Timeout not allowed"
    Public Shared CTR_error_profileKey_not_allowed = "Invalid profile KEY"
    Public Shared CTR_error_password_not_allowed = "Invalid password"

#Region "Metodi e proprieta estesi a tutto l'ambiente game service"

    ''' <summary>
    ''' Must be called before any request, because Send_Request opens and uses this port; SMS sends
    ''' also hand the same port to the modem.
    ''' </summary>
    Sub CTR_setSerial(ByRef com As clsSeriale)
        mCom = com
    End Sub

    Sub setLog(ByRef log As clsLog)
        mLog = log
    End Sub

    ''' <summary>
    ''' Registers the identifier-to-name table, then seeds the values the handshake needs. Each
    ''' instance gets a fresh random PUK_C from the cryptographic generator, plus an initial PUK_S
    ''' that a successful identification overwrites.
    ''' </summary>
    Public Sub New()
        objectList.Add(&H101, "Qm_15")
        objectList.Add(&H113, "Vm_g")
        objectList.Add(&H121, "Qb_15")
        objectList.Add(&H122, "Qb_h")
        objectList.Add(&H123, "Qbc")
        objectList.Add(&H133, "Vb_g")
        objectList.Add(&H193, "Qcm_max_g")
        objectList.Add(&H194, "Qcm_max_m")
        objectList.Add(&H1A3, "Qcb_max_g")
        objectList.Add(&H1A4, "Qcb_max_m")
        objectList.Add(&H1C4, "Qnom_max")

        objectList.Add(&H200, "Tot_Vm")
        objectList.Add(&H203, "Tot_Vm_g")
        objectList.Add(&H206, "Tot_Vm_pf")

        objectList.Add(&H210, "Tot_Vb")
        objectList.Add(&H213, "Tot_Vb_g")
        objectList.Add(&H216, "Tot_Vb_pf")

        objectList.Add(&H230, "Tot_Vme")
        objectList.Add(&H233, "Tot_Vme_g")
        objectList.Add(&H236, "Tot_Vme_pf")

        objectList.Add(&H237, "Tot_Vme_f1")
        objectList.Add(&H238, "Tot_Vme_f2")
        objectList.Add(&H239, "Tot_Vme_f3")

        objectList.Add(&H23A, "Tot_Vme_pf_f1")
        objectList.Add(&H23B, "Tot_Vme_pf_f2")
        objectList.Add(&H23C, "Tot_Vme_pf_f3")


        objectList.Add(&H250, "Tot_Vcor_f1")
        objectList.Add(&H251, "Tot_Vcor_f2")
        objectList.Add(&H252, "Tot_Vcor_f3")
        objectList.Add(&H253, "Tot_Vpre_f1")
        objectList.Add(&H254, "Tot_Vpre_f2")
        objectList.Add(&H255, "Tot_Vpre_f3")


        objectList.Add(&H400, "P")
        objectList.Add(&H401, "P_15")
        objectList.Add(&H426, "P_i")
        objectList.Add(&H491, "Pb")
        objectList.Add(&H700, "T")
        objectList.Add(&H701, "T_15")
        objectList.Add(&H7B1, "Tb")
        objectList.Add(&H800, "Data_OraL")
        objectList.Add(&H801, "Data_OraS")
        objectList.Add(&H802, "Data_OraP")
        objectList.Add(&H812, "Shift")
        objectList.Add(&H813, "OFG")
        objectList.Add(&H820, "OL")
        objectList.Add(&H900, "ALL_PA")
        objectList.Add(&H901, "CCODE")
        objectList.Add(&H902, "CIA")
        objectList.Add(&H903, "CCA")
        objectList.Add(&H904, "VF")
        objectList.Add(&H905, "CAP")
        objectList.Add(&H907, "VS_PRO")
        objectList.Add(&H909, "SYNCT")
        objectList.Add(&H911, "EMsize")
        objectList.Add(&H925, "ID-SFTW")
        objectList.Add(&H930, "VFM")
        objectList.Add(&H940, "Add")
        objectList.Add(&HA10, "Z1")
        objectList.Add(&HA17, "Zb")
        objectList.Add(&HA20, "Z")
        objectList.Add(&HA36, "rbgas_i")
        objectList.Add(&HA70, "CO_2")
        objectList.Add(&HA80, "H_2")
        objectList.Add(&HAB1, "Met_sp_Z")
        objectList.Add(&HAB2, "Met_Z")
        objectList.Add(&HB16, "PCS_i")
        objectList.Add(&HC00, "PDR")
        objectList.Add(&HC01, "NCG")
        objectList.Add(&HC20, "An_CONT")
        objectList.Add(&HD01, "PSSW0_0")
        objectList.Add(&HD02, "PSSW0_1")
        objectList.Add(&HD03, "PSSW0_2")
        objectList.Add(&HD04, "PSSW0_3")
        objectList.Add(&HD05, "PSSW0_4")
        objectList.Add(&HD06, "PSSW0_5")
        objectList.Add(&HD07, "PSSW0_6")
        objectList.Add(&HD08, "PSSW0_7")
        objectList.Add(&HD09, "PSSW0_8")
        objectList.Add(&HD0A, "PSSW0_9")
        objectList.Add(&HD51, "KEY_0")
        objectList.Add(&HD52, "KEY_1")
        objectList.Add(&HD53, "KEY_2")
        objectList.Add(&HD54, "KEY_3")
        objectList.Add(&HD55, "KEY_4")
        objectList.Add(&HD61, "MAC")
        objectList.Add(&HD62, "PUK_C")
        objectList.Add(&HD63, "PUK_S")
        objectList.Add(&HD71, "PIN")
        objectList.Add(&HE01, "PTXS_DATI_TLG")
        objectList.Add(&HE02, "PTXS_SMS")
        objectList.Add(&HE11, "S_STCD_TLG")
        objectList.Add(&HE12, "S_STIS")
        objectList.Add(&HE21, "Ntlf_S_1")
        objectList.Add(&HE31, "Ntlf_C_1")
        objectList.Add(&HE41, "Ntlf_As_1")
        objectList.Add(&HE51, "Ntlf_TLC_1")
        objectList.Add(&HE70, "WU")
        objectList.Add(&HE91, "TOses_0")
        objectList.Add(&HED0, "Spont_1")
        objectList.Add(&HED1, "Spont_2")
        objectList.Add(&HEE1, "GPRS_S_1")
        objectList.Add(&HF50, "TresBatt")
        objectList.Add(&HF51, "OuBatt")
        objectList.Add(&H1010, "NEM")
        objectList.Add(&H1200, "SD")
        objectList.Add(&H1210, "Diagn")
        objectList.Add(&H1341, "Conf_DO_1")
        objectList.Add(&H1361, "Conf_P_")
        objectList.Add(&H1362, "Conf_T_")
        objectList.Add(&H1371, "Imp_Vm")
        objectList.Add(&H1700, "PT_Cor")
        objectList.Add(&H1702, "PerFat")
        objectList.Add(&H1704, "ID_PT")
        objectList.Add(&H8000, "C_Servizi")

        ' ctr_set_header and ctr_is_address later read the value bytes of mAddress; this sets only
        ' its type and count.
        Me.mAddress.objValType = 1
        Me.mAddress.objValNum = 1
        Dim rnd As New System.Security.Cryptography.RNGCryptoServiceProvider()
        Dim pukc_v(15) As Byte
        rnd.GetBytes(pukc_v)
        Me.mPuk_c.objValBytes = pukc_v

        Dim puks_v() As Byte = {15, 30, 45, 60, 75, 90, 105, 120, 135, 150, 165, 180, 195, 210, 225, 240}
        Me.mPuk_s.objValBytes = puks_v
    End Sub

    Public Property Profile() As Integer
        Get
            Return mProfile
        End Get
        Set(ByVal Value As Integer)

            ' The range 0-3 matters because the value is packed into three bits of header byte 4
            ' and compared with those bits in every reply. An out-of-range value throws before
            ' mProfile changes.
            If Value >= 0 And Value < 4 Then
                mProfile = Value
            Else
                Throw New ApplicationException(CTR_error_profile_not_allowed)
            End If

        End Set
    End Property

    Public Property OperatorID() As Integer
        Get
            Return mOperatorID
        End Get
        Set(ByVal Value As Integer)

            ' Operators 0-8 are accepted; for example, operator 2 with profile 3 gives header byte
            ' 4 = 2*8+3 = 19.
            If Value >= 0 And Value < 9 Then
                mOperatorID = Value
            Else
                Throw New ApplicationException(CTR_error_operator_not_allowed)
            End If

        End Set
    End Property

    Public Property ProfileKey() As Byte()
        Get
            Return mProfileKey
        End Get
        Set(ByVal Value As Byte())

            ' mac_compute reads key bytes 0-7, so only exactly eight bytes are accepted. A Nothing
            ' value throws NullReferenceException on Length instead of the application error.
            If Value.Length = 8 Then
                mProfileKey = Value
            Else
                Throw New ApplicationException(CTR_error_profileKey_not_allowed)
            End If

        End Set
    End Property

    Public Property Password() As String
        Get
            Dim utf8 As New System.Text.UTF8Encoding
            ' Decodes all six stored bytes, so a short password comes back with leading NUL
            ' characters from its zero padding.
            Password = utf8.GetString(mPassword)
        End Get
        Set(ByVal Value As String)

            ' The limit counts characters, not encoded bytes. The loop below keeps only the last
            ' six UTF-8 bytes, and an empty string leaves all six bytes zero.
            If Value.Length < 7 Then

                ' gestione password
                Dim utf8 As New System.Text.UTF8Encoding
                Dim mbytPassword() As Byte = utf8.GetBytes(Value)

                ' Copies from the end of both arrays so the value is right-aligned with zeros in
                ' front; for example, "AB" becomes 00 00 00 00 41 42.
                For iIndex As Integer = 0 To 5
                    mPassword(5 - iIndex) = 0
                    If iIndex < mbytPassword.Length Then
                        mPassword(5 - iIndex) = mbytPassword(mbytPassword.Length - 1 - iIndex)
                    End If
                Next

            Else
                Throw New ApplicationException(CTR_error_password_not_allowed)
            End If

        End Set
    End Property

    Public Property WakeUP() As Byte()
        Get
            Return mWakeUp
        End Get
        Set(ByVal Value As Byte())
            mWakeUp = Value
        End Set
    End Property

    Public Property nRetry() As Integer
        Get
            Return mRetry
        End Get
        Set(ByVal Value As Integer)

            ' Accepts 1-9; Send_CTR runs its loop once per allowed attempt.
            If Value > 0 And Value < 10 Then
                mRetry = Value
            Else
                Throw New ApplicationException(CTR_error_retry_not_allowed)
            End If

        End Set
    End Property


    Public Property Timeout() As Integer
        Get
            Return mTimeout
        End Get
        Set(ByVal Value As Integer)

            ' Any positive number of milliseconds is accepted. Send_CTR compares this value with
            ' the elapsed TotalMilliseconds after each 100 ms poll, so values under 100 still
            ' allow one read.
            If Value > 0 Then
                mTimeout = Value
            Else
                Throw New ApplicationException(CTR_error_timeout_not_allowed)
            End If

        End Set
    End Property

    Public Property Sms() As Boolean
        Get
            Return mSMS
        End Get
        Set(ByVal Value As Boolean)
            ' When True, Send_CTR sends each frame as an SMS to PhoneNumber through mModem instead
            ' of writing it to the serial port; replies are still read from mCom.
            mSMS = Value
        End Set
    End Property

    Public Property PhoneNumber() As String
        Get
            Return mPhoneNumber
        End Get
        Set(ByVal Value As String)
            mPhoneNumber = Value
        End Set
    End Property


    ''' <summary>
    ''' Sends the identification request and validates the reply. reply is written only on failure
    ''' and then holds whatever Send_CTR returned, which is an empty array after a timeout or a
    ''' rejected reply.
    ''' </summary>
    Public Function identification(Optional ByRef reply As Byte() = Nothing) As Boolean
        Dim bytIdentificationPacket() As Byte = send_Identification()

        If (processIdentification(bytIdentificationPacket) = True) Then
            Return True
        Else
            reply = bytIdentificationPacket
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends the MAC built from mPuk_c and ProfileKey together with the current profile. As with
    ''' identification, reply is filled only on failure, and True means processAuthentication found
    ''' the expected reply header.
    ''' </summary>
    Public Function authentication(Optional ByRef reply As Byte() = Nothing) As Boolean

        ' Autenticazione
        Dim bytAuthenticationPacket() As Byte = send_Authentication()

        If (processAuthentication(bytAuthenticationPacket) = True) Then
            Return True
        Else
            reply = bytAuthenticationPacket
            Return False
        End If

    End Function

    ''' <summary>
    ''' Runs identification and then authentication, stopping at the first failure. The failing
    ''' reply is not passed back; identification and authentication expose it through their reply
    ''' argument.
    ''' </summary>
    Public Function handshaking() As Boolean

        Dim bytIdentificationPacket() As Byte = send_Identification()

        If (processIdentification(bytIdentificationPacket) = True) Then

            Dim bytAuthenticationPacket() As Byte = send_Authentication()

            If (processAuthentication(bytAuthenticationPacket) = True) Then
                Return True
            Else
                Return False
            End If

        Else
            Return False
        End If

    End Function 'handshaking

    ''' <summary>
    ''' Sends a frame with function &amp;H45, structure 0 and no password, and succeeds when the
    ''' reply's function byte is &amp;H4B. An empty reply makes bytresponse(5) throw, and the Catch
    ''' turns that into False.
    ''' </summary>
    Public Function end_session() As Boolean
        Dim ctrPacket(141) As Byte
        ctr_packet_init(ctrPacket)

        ctr_set_header(ctrPacket, &H45, 0)
        ctr_packet_end(ctrPacket)
        Dim bytresponse() As Byte = Send_Request(ctrPacket)
        Try
            If bytresponse(5) = &H4B Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' After the header, the password goes at 11-16, then wdb_field, p_ses, object number and
    ''' attribute type at 17-20, with data from 21. data_field must fit in bytes 21-138 (118 bytes),
    ''' because ctr_packet_end covers bytes up to 138 and writes its CRC at 139-140.
    ''' </summary>
    Public Function send_write_register(ByRef data_field() As Byte, ByVal wdb_field As Byte, ByVal p_ses As Byte, ByVal objNum As Byte, ByVal attType As Byte) As Byte()

        Dim ctrPacket(141) As Byte


        ' header
        ctr_packet_init(ctrPacket)
        ctr_set_header(ctrPacket, &H57, &H50)
        ctr_set_password(ctrPacket)
        ctrPacket(17) = wdb_field
        ctrPacket(18) = p_ses
        ctrPacket(19) = objNum
        ctrPacket(20) = attType
        insert_to_packet(ctrPacket, data_field, 21)
        ' chiusura 
        ctr_packet_end(ctrPacket)

        Dim bytresponse() As Byte = Send_Request(ctrPacket)

        Return bytresponse

    End Function

    ''' <summary>
    ''' Uses the 562-byte frame when isLongPacket is set. ctr_packet_end detects a long frame from
    ''' the array length, and the header marks it by adding 128 to byte 4. Data starts at 19, so it
    ''' may fill 120 bytes in a short frame or 540 in a long one, and the reply must match the
    ''' request length.
    ''' </summary>
    Public Function send_execute_function(ByRef data_field() As Byte, ByVal wdb_field As Byte, ByVal p_ses As Byte, Optional ByVal isLongPacket As Boolean = False) As Byte()

        Dim ctrPacket(141) As Byte
        If (isLongPacket = True) Then
            ReDim ctrPacket(561)
        End If

        ' header
        ctr_packet_init(ctrPacket)
        ctr_set_header(ctrPacket, &H46, &H0)
        If (isLongPacket = True) Then
            ' Must come after ctr_set_header, which rewrites byte 4; for example, operator 1 with
            ' profile 2 gives 10 + 128 = 138.
            ctrPacket(4) = ctrPacket(4) + 128
        End If
        ctr_set_password(ctrPacket)
        ctrPacket(17) = wdb_field
        ctrPacket(18) = p_ses
        insert_to_packet(ctrPacket, data_field, 19)
        ' chiusura 
        ctr_packet_end(ctrPacket)

        Dim bytresponse() As Byte = Send_Request(ctrPacket)

        Return bytresponse

    End Function

    ''' <summary>
    ''' Query frame: password at 11-16, object number at 17, attribute type at 18, and the object
    ''' identifier bytes from 19.
    ''' </summary>
    Public Function send_query_register(ByVal ObjNum As Byte, ByVal attType As Byte, ByRef objID() As Byte) As Byte()

        Dim ctrPacket(141) As Byte


        ' header
        ctr_packet_init(ctrPacket)
        ctr_set_header(ctrPacket, &H51, &H50)
        ctr_set_password(ctrPacket)
        ctrPacket(17) = ObjNum
        ctrPacket(18) = attType
        insert_to_packet(ctrPacket, objID, 19)
        ' chiusura 
        ctr_packet_end(ctrPacket)

        Dim bytresponse() As Byte = Send_Request(ctrPacket)

        Return bytresponse
    End Function

    ''' <summary>
    ''' The 16-bit index goes high byte first into 17-18; for example, 300 becomes 1 and 44. Any
    ''' negative index makes one of the two Byte conversions throw OverflowException.
    ''' </summary>
    Public Function send_query_array_eventi(ByVal IndexQ As Int16) As Byte()

        Dim ctrPacket(141) As Byte


        ' header
        ctr_packet_init(ctrPacket)
        ctr_set_header(ctrPacket, &H51, &H56)
        ctr_set_password(ctrPacket)
        ctrPacket(17) = CType(IndexQ \ 256, Byte)
        ctrPacket(18) = CType(IndexQ Mod 256, Byte)
        ' chiusura 
        ctr_packet_end(ctrPacket)

        Dim bytresponse() As Byte = Send_Request(ctrPacket)

        Return bytresponse
    End Function

    ''' <summary>
    ''' objid needs at least two bytes and data_rif at least three, placed at 17-18 and 20-22 around
    ''' period at 19. Otherwise the indexing throws IndexOutOfRangeException before anything is
    ''' sent.
    ''' </summary>
    Public Function send_query_trace_c(ByVal objid() As Byte, ByVal period As Byte, ByVal data_rif() As Byte) As Byte()

        Dim ctrPacket(141) As Byte


        ' header
        ctr_packet_init(ctrPacket)
        ctr_set_header(ctrPacket, &H51, &H53)
        ctr_set_password(ctrPacket)
        ctrPacket(17) = objid(0)
        ctrPacket(18) = objid(1)
        ctrPacket(19) = period
        ctrPacket(20) = data_rif(0)
        ctrPacket(21) = data_rif(1)
        ctrPacket(22) = data_rif(2)
        ' chiusura 
        ctr_packet_end(ctrPacket)

        Dim bytresponse() As Byte = Send_Request(ctrPacket)

        Return bytresponse
    End Function

    ''' <summary>
    ''' Same layout as send_query_trace_c, but with structure &amp;H52 and two extra bytes: QoH at
    ''' 23 and nelementi at 24.
    ''' </summary>
    Public Function send_query_trace(ByVal objid() As Byte, ByVal period As Byte, ByVal data_rif() As Byte, ByVal QoH As Byte, ByVal nelementi As Byte) As Byte()

        Dim ctrPacket(141) As Byte


        ' header
        ctr_packet_init(ctrPacket)
        ctr_set_header(ctrPacket, &H51, &H52)
        ctr_set_password(ctrPacket)
        ctrPacket(17) = objid(0)
        ctrPacket(18) = objid(1)
        ctrPacket(19) = period
        ctrPacket(20) = data_rif(0)
        ctrPacket(21) = data_rif(1)
        ctrPacket(22) = data_rif(2)
        ctrPacket(23) = QoH
        ctrPacket(24) = nelementi

        ' chiusura 
        ctr_packet_end(ctrPacket)

        Dim bytresponse() As Byte = Send_Request(ctrPacket)

        Return bytresponse
    End Function


#End Region

#Region "Metodi estesi all'ambiente Game Service"


    ''' <summary>
    ''' Compares the first three bytes of mAddress with reply bytes 1-3, the slots ctr_set_header
    ''' fills in requests, so a reply from any other address is rejected.
    ''' </summary>
    Private Function ctr_is_address(ByRef ctrPacket) As Boolean
        Dim pukc() As Byte

        pukc = mAddress.objValBytes

        If pukc(0) = ctrPacket(1) And pukc(1) = ctrPacket(2) And pukc(2) = ctrPacket(3) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Masks off bit 7 (the long-frame flag), then checks that bits 3-6 equal mOperatorID and bits
    ''' 0-2 equal mProfile. For example, byte &amp;H93 masks to &amp;H13, which gives operator 2 and
    ''' profile 3.
    ''' </summary>
    Private Function ctr_is_profi(ByRef ctrPacket) As Boolean

        Dim operator_profile As Byte

        operator_profile = ctrPacket(4) And &H7F

        If (mOperatorID = operator_profile >> 3) And ((operator_profile And &H7) = CInt(mProfile)) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Works for both frame sizes: byte 0 becomes &amp;HA, the last byte becomes &amp;HD, and
    ''' everything between is zeroed, so unused payload bytes have a known value before the CRCs are
    ''' computed.
    ''' </summary>
    Private Sub ctr_packet_init(ByRef ctrPacket As Byte())
        Dim i As Integer
        ctrPacket(0) = &HA
        For i = 1 To ctrPacket.Length - 2
            ctrPacket(i) = &H0
        Next
        ctrPacket(ctrPacket.Length - 1) = &HD
    End Sub

    ''' <summary>
    ''' Fills header bytes 1-3 with the address, byte 4 with operator and profile, byte 5 with the
    ''' function and byte 7 with the structure, leaving 6 and 8 zero. mAddress must hold at least
    ''' three value bytes.
    ''' </summary>
    Private Sub ctr_set_header(ByRef ctrPacket As Byte(), ByVal functid As Integer, ByVal structid As Integer)
        Dim pukc() As Byte

        pukc = mAddress.objValBytes

        ctrPacket(1) = pukc(0)
        ctrPacket(2) = pukc(1)
        ctrPacket(3) = pukc(2)
        ctrPacket(4) = CByte(mOperatorID << 3) + mProfile
        ctrPacket(5) = functid
        ctrPacket(6) = &H0
        ctrPacket(7) = structid
        ctrPacket(8) = &H0
    End Sub

    ''' <summary>
    ''' Writes the six password bytes at 11-16 by default. Identification and authentication put
    ''' their own payload there, so those two requests skip this call.
    ''' </summary>
    Private Sub ctr_set_password(ByRef ctrPacket As Byte(), Optional ByVal index As Integer = 11)
        Dim i As Integer

        For i = 0 To 5
            ctrPacket(i + index) = mPassword(i)
        Next

    End Sub

    ''' <summary>
    ''' Picks the CRC span from the array size: 128 bytes for the 142-byte frame and 548 otherwise.
    ''' The first CRC covers bytes 11 to 10+l and is stored at 9-10. The second covers bytes 1 to
    ''' 10+l, which includes the first CRC, and is stored just before the trailing &amp;HD, so the
    ''' two calls cannot be swapped.
    ''' </summary>
    Private Sub ctr_packet_end(ByRef ctrPacket As Byte())
        Dim l As Integer

        l = &H80

        If (ctrPacket.Length <> &H8E) Then
            l = &H224
        End If

        crc_insert(ctrPacket, l, 11, 9)
        crc_insert(ctrPacket, l + 10, 1, l + 11)

    End Sub


    ''' <summary>
    ''' Identification frame: function &amp;H49, structure &amp;H30, and the 16 bytes of mPuk_c at
    ''' 11-26, with no password.
    ''' </summary>
    Private Function send_Identification() As Byte()

        ' send identification request
        Dim ctrPacket(141) As Byte

        ' header
        ctr_packet_init(ctrPacket)
        ctr_set_header(ctrPacket, &H49, &H30)

        insert_to_packet(ctrPacket, mPuk_c.objValBytes, 11)

        ' chiusura 
        ctr_packet_end(ctrPacket)


        ' send
        Dim response() As Byte = Send_Request(ctrPacket)

        Return response

    End Function

    ''' <summary>
    ''' Authentication frame: function &amp;H48, structure &amp;H31, the four-byte MAC of mPuk_c and
    ''' ProfileKey at 11-14, and the profile number at 15.
    ''' </summary>
    Private Function send_Authentication() As Byte()

        ' send authentication request
        Dim ctrPacket(141) As Byte

        ' header
        ctr_packet_init(ctrPacket)
        ctr_set_header(ctrPacket, &H48, &H31)

        insert_to_packet(ctrPacket, mac_compute(mPuk_c.objValBytes, ProfileKey), 11)
        ctrPacket(15) = Profile

        ctr_packet_end(ctrPacket)


        ' send
        Dim response() As Byte = Send_Request(ctrPacket)

        Return response

    End Function

    ''' <summary>
    ''' Bitwise CRC-16 over plen bytes starting at poffset, least significant bit first. Each byte
    ''' is XORed into the register, which is then shifted right eight times, XORing PPOLY whenever a
    ''' 1 falls out. The register starts at 0 and is XORed with &amp;HFFFF at the end. The result
    ''' comes back low byte first: a final &amp;H1234 gives {&amp;H34, &amp;H12}, and plen 0 gives
    ''' {&amp;HFF, &amp;HFF}.
    ''' </summary>
    Private Function crc_dnp(ByRef packet As Byte(), ByVal plen As UInt32, ByVal poffset As UInt32) As Byte()

        Const PPOLY = &HA6BC
        Const PINITSEED = 0
        Const PFINALXOR = &HFFFF

        Dim i, j, work_crc, new_crc, crc_xord As UInt16
        Dim crc_temp() As Byte

        new_crc = PINITSEED
        If (plen > 0) Then

            For i = 0 To plen - 1
                work_crc = new_crc
                crc_xord = packet(i + poffset)
                work_crc = work_crc Xor crc_xord
                j = 0
                Do
                    crc_xord = work_crc
                    ' Halving the value after clearing bit 0 is an exact right shift by one, so
                    ' the rounding never changes it.
                    work_crc = Math.Round((work_crc And &HFFFE) / 2)
                    If ((crc_xord And &H1) <> 0) Then
                        work_crc = work_crc Xor PPOLY
                    End If
                    j = j + 1
                Loop While (j <= 7)
                new_crc = work_crc
            Next

        End If
        new_crc = new_crc Xor PFINALXOR

        ' These two lines swap the bytes of new_crc so that the split below yields the low byte
        ' first.
        work_crc = Math.Round((new_crc And &HFF) * 256)
        work_crc = Math.Round(work_crc + (new_crc And &HFF00) / 256)

        ReDim crc_temp(1)

        crc_temp(0) = Math.Round((work_crc And &HFF00) / 256)
        crc_temp(1) = (work_crc And &HFF)

        Return (crc_temp)

    End Function

    ''' <summary>
    ''' Recomputes the CRC over the same span and compares it with the two bytes at pcrc, in the
    ''' order crc_insert writes them.
    ''' </summary>
    Private Function crc_check(ByRef packet As Byte(), ByVal plen As UInt32, ByVal poffset As UInt32, ByVal pcrc As UInt32) As Boolean


        Dim crc_temp(1) As Byte

        crc_temp = crc_dnp(packet, plen, poffset)
        If packet(pcrc) = crc_temp(0) And _
            packet(pcrc + 1) = crc_temp(1) Then
            Return (True)
        Else
            Return (False)
        End If

    End Function

    ''' <summary>
    ''' The array must extend to pcrc+1, where the second CRC byte goes.
    ''' </summary>
    Private Sub crc_insert(ByRef packet As Byte(), ByVal plen As UInt32, ByVal poffset As UInt32, ByVal pcrc As UInt32)
        Dim crc_temp(1) As Byte

        crc_temp = crc_dnp(packet, plen, poffset)
        packet(pcrc) = crc_temp(0)
        packet(pcrc + 1) = crc_temp(1)
    End Sub

    ''' <summary>
    ''' Builds a four-byte MAC from a 16-byte PUK and an 8-byte key. For each i from 0 to 7, puk(i)
    ''' XOR key(i) is added to puk(i+8) modulo 256 and then XORed with key(i) again; the MAC is the
    ''' first four results XORed with the last four. The sum goes through a UInt16 so it can pass
    ''' 255 before the modulo: 200 + 100 = 300 becomes 44, where Byte arithmetic would raise
    ''' OverflowException.
    ''' </summary>
    Private Function mac_compute(ByVal puk() As Byte, ByVal key() As Byte) As Byte()


        Dim i As Integer
        Dim bytandKey(7) As Byte
        Dim bytpukKey(7) As Byte
        Dim bytlocalkey(7) As Byte
        Dim uint16 As UInt16

        ' andKey  = puK^ AUTHCODE
        For i = 0 To 7
            bytandKey(i) = puk(i) Xor key(i)
            uint16 = puk(i + 8)
            uint16 = uint16 + bytandKey(i)
            bytpukKey(i) = uint16 Mod 256
            bytlocalkey(i) = bytpukKey(i) Xor key(i)
        Next

        Dim authMAC(3) As Byte

        ' compute the authMAC
        For i = 0 To 3
            authMAC(i) = bytlocalkey(i) Xor bytlocalkey(i + 4)

        Next
        Return (authMAC)

    End Function

    ''' <summary>
    ''' Accepts only a reply with function &amp;H4A and structure &amp;H30, copies its fields into
    ''' the public objects, then requires bytes 73-76 to equal the MAC computed from the received
    ''' PUK_S and ProfileKey. The fields are stored before the MAC check, so they stay updated even
    ''' when it fails. A short or empty reply throws while indexing, and the Catch returns False.
    ''' </summary>
    Private Function processIdentification(ByRef id_packet() As Byte) As Boolean

        Dim response() As Byte

        Try


            If id_packet(5) = &H4A And id_packet(6) = &H0 And _
                id_packet(7) = &H30 And id_packet(8) = 0 Then

                mPDR.objValBytes = extract_from_packet(id_packet, 11, 7)
                mALL_PA.objValBytes = extract_from_packet(id_packet, 18, 35)
                mNCG.objVal = id_packet(53)
                mEmsize.objValBytes = extract_from_packet(id_packet, 54, 3)
                mPuk_s.objValBytes = extract_from_packet(id_packet, 57, 16)
                mMAC.objValBytes = extract_from_packet(id_packet, 73, 4)
                mAn_CONT.objValBytes = extract_from_packet(id_packet, 77, 23)

                response = mac_compute(mPuk_s.objValBytes, ProfileKey)


                For i As Integer = 0 To 3
                    If response(i) <> id_packet(i + 73) Then Return False
                Next


                Return True
            Else
                Return (False)
            End If

        Catch ex As Exception
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' Accepts a reply with function &amp;H59 and structure &amp;H31 and copies its status fields;
    ''' no MAC is checked here. A short or empty reply throws while indexing and is reported as
    ''' False.
    ''' </summary>
    Private Function processAuthentication(ByRef auth_packet() As Byte) As Boolean

        Try

            If auth_packet(5) = &H59 And auth_packet(6) = &H0 And _
               auth_packet(7) = &H31 And auth_packet(8) = 0 Then

                mPDR.objValBytes = extract_from_packet(auth_packet, 11, 7)
                mNCG.objVal = auth_packet(42)
                mEmsize.objValBytes = extract_from_packet(auth_packet, 43, 3)
                mData_OraL.objValBytes = extract_from_packet(auth_packet, 18, 9)
                mOL.objValBytes = extract_from_packet(auth_packet, 27, 5)
                mShift.objValBytes = extract_from_packet(auth_packet, 32, 2)
                mDiagn.objValBytes = extract_from_packet(auth_packet, 34, 4)
                mOFG.objVal = auth_packet(38)
                mNEM.objValBytes = extract_from_packet(auth_packet, 39, 2)
                mSD.objVal = auth_packet(41)
                mID_PT.objValBytes = extract_from_packet(auth_packet, 46, 9)
                mID_SFTW.objValBytes = extract_from_packet(auth_packet, 55, 11)

                Return (True)
            Else
                Return (False)
            End If


        Catch ex As Exception
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Copies len bytes starting at index into a new array; reading past the end of the packet
    ''' throws IndexOutOfRangeException, which the process functions catch.
    ''' </summary>
    Private Function extract_from_packet(ByRef packet() As Byte, ByVal index As Integer, ByVal len As Integer) As Byte()
        Dim tempbyte(len - 1) As Byte

        Dim i As Integer

        For i = 0 To len - 1
            tempbyte(i) = packet(i + index)
        Next

        Return (tempbyte)

    End Function

    ''' <summary>
    ''' Writes every byte of to_insert from index onward; the caller must keep it inside the frame
    ''' and clear of the CRC bytes.
    ''' </summary>
    Private Sub insert_to_packet(ByRef packet As Byte(), ByRef to_insert As Byte(), ByVal index As Integer)
        Dim i As Integer

        For i = 0 To to_insert.Length - 1
            packet(index + i) = to_insert(i)
        Next
    End Sub
#End Region

#Region "Metodi a livello di sistema"

    ''' <summary>
    ''' A reply passes only if all of these hold: &amp;HA and &amp;HD frame bytes, and a correct
    ''' outer CRC over bytes 1 to length-4, stored at length-3. The inner CRC at 9-10 must also be
    ''' correct over 128 or 548 bytes from 11, chosen by whether the array is longer than 142. The
    ''' address and the operator/profile byte must match. And evaluates every operand, so all checks
    ''' run each time.
    ''' </summary>
    Private Function CTR_packet_is_valid(ByVal pbytMessaggio As Byte()) As Boolean
        Dim isCrc As Boolean
        Dim plen As Integer

        plen = pbytMessaggio.Length

        If pbytMessaggio.Length > &H8E Then
            isCrc = crc_check(pbytMessaggio, &H224, &HB, &H9)
        Else
            isCrc = crc_check(pbytMessaggio, &H80, &HB, &H9)
        End If

        If (pbytMessaggio(0) = &HA And pbytMessaggio(plen - 1) = &HD And _
        crc_check(pbytMessaggio, plen - 4, &H1, plen - 3)) And (isCrc) And _
        ctr_is_address(pbytMessaggio) And ctr_is_profi(pbytMessaggio) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Opens the serial port on first use, so callers need not open it; mCom must already be
    ''' assigned.
    ''' </summary>
    Private Function Send_Request(ByRef pbytMessaggio As Byte(), Optional ByVal response As Boolean = True) As Byte()
        If mCom.Serial_isOpen = False Then mCom.Serial_Open()
        Return Send_CTR(pbytMessaggio, response)
    End Function

#Region "Invio messaggio CTR e ricezione risposta"
    ''' <summary>
    ''' Expects a reply exactly as long as the request. Each attempt logs and sends the frame, then
    ''' polls mCom every 100 ms, appending chunks until that many bytes arrive or mTimeout ms pass.
    ''' Only a timeout leads to another attempt; a reply of the wrong length or one that fails
    ''' CTR_packet_is_valid ends the loop at once. Every failure returns an empty array, and so does
    ''' a call with response False right after the first send.
    ''' </summary>
    Private Function Send_CTR(ByVal pbytMessaggio As Byte(), Optional ByVal response As Boolean = True) As Byte()

        Dim bCtrl As Boolean
        Dim nStartTime As Date
        Dim nRicev As Integer

        Dim mCTRResponseMessageLength As Integer

        mCTRResponseMessageLength = pbytMessaggio.Length

        Dim nlunghezza_ricevuta As Integer = pbytMessaggio.Length
        Dim mCTRResponseMessage(-1) As Byte

        Dim Ripet As Integer = 1
        Do Until Ripet > mRetry
            ' Invia messaggio
            If (Not IsNothing(mLog)) Then
                Dim stritem As String = ""
                For i As Integer = 0 To pbytMessaggio.Length - 1
                    stritem = stritem + "0x" & pbytMessaggio(i).ToString("X2") & " "
                Next

                ' Each attempt is logged with its attempt number and the frame as space-separated
                ' hex bytes.
                mLog.addEvent("CTR Send [" + Ripet.ToString + "] : --> " + stritem)
            End If

            If mSMS Then
                mModem.Modem_setSerial(mCom)
                Dim int As Int32
                Dim encoder As New Text.UTF8Encoding
                mModem.EnableRxHandler(True)

                ' The modem's receive handler is switched on only for the duration of Invia_SMS;
                ' the reply itself is read below through mCom.Serial_Receive.
                int = mModem.Invia_SMS(mPhoneNumber, pbytMessaggio)
                mModem.EnableRxHandler(False)
            Else
                mCom.Serial_Send(pbytMessaggio)
            End If

            ' Attendi risposta
            nStartTime = Now
            bCtrl = False
            nRicev = 0
            ' Clearing the buffer here discards partial data from a timed-out attempt, so it
            ' cannot mix with the next reply.
            ReDim mCTRResponseMessage(-1)

            If response = False Then
                Return mCTRResponseMessage
            End If

            Do
                System.Threading.Thread.Sleep(100)
                Dim bufRec() As Byte = mCom.Serial_Receive()

                If bufRec.Length > 0 Then

                    ReDim Preserve mCTRResponseMessage(nRicev + bufRec.Length - 1)
                    Dim i As Integer
                    For i = 0 To bufRec.Length - 1

                        mCTRResponseMessage(i + nRicev) = bufRec(i)

                    Next

                    nRicev = nRicev + bufRec.Length
                    If nRicev > 1 Then
                        ' Stops as soon as enough bytes have arrived; extra bytes in the same
                        ' chunk make the exact-length check below fail.
                        If mCTRResponseMessage.Length >= nlunghezza_ricevuta Then
                            Exit Do
                        End If

                    End If

                End If

                ' The timeout is measured from the end of the send and checked after each poll, so
                ' a chunk read at that poll is kept before the loop exits.
                If Now.Subtract(nStartTime).TotalMilliseconds > mTimeout Then
                    bCtrl = True
                    Exit Do
                End If
            Loop

            If bCtrl = True Then

                ' Retry
                Ripet = Ripet + 1
            Else

                ' Log ricezione

                If (Not IsNothing(mLog)) Then
                    Dim stritem As String = ""
                    For i As Integer = 0 To mCTRResponseMessage.Length - 1
                        stritem = stritem + "0x" & mCTRResponseMessage(i).ToString("X2") & " "
                    Next

                    mLog.addEvent("CTR Receive [" + Ripet.ToString + "] : <-- " + stritem)
                End If


                If (mCTRResponseMessage.Length = nlunghezza_ricevuta And CTR_packet_is_valid(mCTRResponseMessage)) Then

                    Return mCTRResponseMessage
                End If
                Exit Do

            End If

        Loop


        ' Reached when every attempt timed out or a reply was rejected. Callers such as
        ' end_session and the process functions rely on their Try blocks to turn this empty array
        ' into False.
        Dim tempbyte(-1) As Byte

        Return tempbyte
        ' Timeout
    End Function

#End Region
#End Region

End Class
