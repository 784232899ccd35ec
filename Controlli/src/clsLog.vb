''' <summary>
''' classe per la gestione della rubrica di ordinamento eventi e log dati
''' </summary>
''' <remarks></remarks>
Public Class clsLog
    ''' <summary>
    ''' descrizione degli eventi salvati
    ''' </summary>
    ''' <remarks></remarks>
    Private mLog As ArrayList
    ''' <summary>
    ''' date degli eventi salvati nel log
    ''' </summary>
    ''' <remarks></remarks>
    Private mLogDate As ArrayList
    ''' <summary>
    ''' numero massimo di eventi da salvare
    ''' </summary>
    ''' <remarks></remarks>
    Private mMaxEvent As Integer = 100

    ''' <summary>
    ''' segnalazione che il log è stato aggiornato
    ''' </summary>
    ''' <remarks></remarks>
    Public Event Updated()

    ''' <summary>
    ''' lock dei thread
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly mLock As Object

    ''' <summary>
    ''' file in cui salvare il log
    ''' </summary>
    ''' <remarks></remarks>
    Private mFileLog As String = ""

    ''' <summary>
    ''' costruttore della classe
    ''' </summary>
    ''' <param name="dimension">dimensione massima di eventi da salvare</param>
    ''' <remarks></remarks>
    Sub New(ByVal dimension As Integer)
        ' dimension is also the cap that addEvent and addLog enforce; a negative value makes
        ' ArrayList throw.
        mLog = New ArrayList(dimension)
        mLogDate = New ArrayList(dimension)
        mMaxEvent = dimension
        mLock = New Object()
    End Sub

    ''' <summary>
    ''' restringe la dimensione dell'array a newdim
    ''' </summary>
    ''' <param name="newdim">nuovo max num elementi</param>
    ''' <remarks></remarks>
    Public Sub resize(ByVal newdim As Integer)
        SyncLock mLock
            Dim mLogNew As ArrayList = New ArrayList(newdim)
            Dim mLogDateNew As ArrayList = New ArrayList(newdim)
            ' Keeps the newest newdim entries: with 100 entries and newdim 30, indexes 70-99
            ' survive. mMaxEvent becomes newdim, so later additions trim against the new
            ' dimension.
            For cont As Integer = If(mLog.Count > newdim, mLog.Count - newdim, 0) To mLog.Count - 1
                mLogNew.Add(mLog(cont))
                mLogDateNew.Add(mLogDate(cont))
            Next
            mLog = mLogNew
            mLogDate = mLogDateNew
            mMaxEvent = newdim
        End SyncLock
    End Sub

    ''' <summary>
    ''' aggiunge un nuovo evento senza indicare la data dell'evento ma considerando NOW
    ''' </summary>
    ''' <param name="s">descrizione dell'evento</param>
    ''' <remarks></remarks>
    Public Sub addEvent(ByVal s As String)
        SyncLock mLock
            Dim ts As DateTime = Date.Now
            mLog.Add(s)
            mLogDate.Add(ts)
            ' Written inside the lock, so file lines appear in the same order as entries were
            ' added.
            saveToLogFile(ts, s)
            ' Each call adds exactly one entry, so removing one keeps Count at mMaxEvent or below.
            If mLog.Count > mMaxEvent Then
                mLog.RemoveAt(0)
                mLogDate.RemoveAt(0)
            End If
            ' Handlers run on the calling thread while mLock is held. SyncLock is re-entrant, so a
            ' handler on this thread may call getLog or getLogs.
            RaiseEvent Updated()
        End SyncLock
    End Sub

    ''' <summary>
    ''' restituisce la descrizione dell'elemento piu vecchio o una stringa vuota se vuoto
    ''' e toglie dal log la descrizione del log piu vecchio
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getLog() As String
        Dim s As String = ""
        SyncLock mLock
            Dim d As DateTime = Date.Now
            ' Reading dequeues, so each entry is returned once. On an empty log the result is ""
            ' and nothing changes.
            If mLog.Count > 0 Then
                s = mLog(0)
                mLog.RemoveAt(0)
                d = mLogDate(0)
                mLogDate.RemoveAt(0)
                s = "[" & d.ToString("dd/MM/yyyy HH:mm:ss") & "." & String.Format("{0:d3}", d.Millisecond) & "] : " & s
            End If
        End SyncLock
        Return s
    End Function

    ''' <summary>
    ''' restituisce la lista degli eventi
    ''' </summary>
    ''' <param name="d">elenco delle date</param>
    ''' <param name="s">elenco delle descrizoni</param>
    ''' <remarks></remarks>
    Public Sub getLogs(ByRef d() As DateTime, ByRef s() As String)
        SyncLock mLock
            ' On an empty log both arrays become zero-length, not Nothing.
            ReDim d(mLogDate.Count - 1)
            ReDim s(mLog.Count - 1)
            If mLogDate.Count > 0 Then
                For cont As Integer = 0 To mLogDate.Count - 1
                    d(cont) = CType(mLogDate(cont), DateTime)
                    s(cont) = CType(mLog(cont), String)
                Next
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' aggiunge un evento di data e ora ts
    ''' </summary>
    ''' <param name="ts">data e ora di evento</param>
    ''' <param name="s">descrizione dell'errore</param>
    ''' <remarks></remarks>
    Public Sub addLog(ByVal ts As DateTime, ByVal s As String)
        SyncLock mLock
            Dim d As DateTime = ts
            mLog.Add(s)
            mLogDate.Add(d)
            saveToLogFile(d, s)
            ' Same one-in, one-out trim as addEvent.
            If mLog.Count > mMaxEvent Then
                mLog.RemoveAt(0)
                mLogDate.RemoveAt(0)
            End If
            RaiseEvent Updated()
        End SyncLock
    End Sub

    ''' <summary>
    ''' imposta il file log
    ''' </summary>
    ''' <param name="filePath">nome file con path completo</param>
    ''' <remarks></remarks>
    Public Sub setLogFile(ByVal filePath As String)
        mFileLog = filePath
    End Sub

    ''' <summary>
    ''' salva nel file log il testo e la data se il file è stato impostato
    ''' </summary>
    ''' <param name="ts">timestamp</param>
    ''' <param name="s">testo log</param>
    ''' <remarks></remarks>
    Private Sub saveToLogFile(ByRef ts As DateTime, ByRef s As String)
        Try
            ' An empty path turns file logging off.
            If mFileLog.Length = 0 Then Return

            Dim ss As String = Format(ts, "dd/MM/yyyy HH:mm:ss") & String.Format(".{0:d3} :", ts.Millisecond) & s & Environment.NewLine

            ' Any I/O error is swallowed, so a failed write never interrupts a Modbus exchange;
            ' that entry then exists only in memory.
            IO.File.AppendAllText(mFileLog, ss)
        Catch ex As Exception

        End Try
    End Sub
End Class
