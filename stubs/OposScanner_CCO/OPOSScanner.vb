' Stand-in for the OPOS barcode scanner control (a device), with only the members TelnoRia calls.
' A scan is a line appended to the text file named after the device (USBScanner.txt,
' HandScanner.txt) in the folder of the appSettings key "ScannerFolder" (the system's temp folder
' when unset). Reads are raised as DataEvent on the UI thread, as OPOS does: only while the device
' and data events are enabled; DataEventEnabled turns off after each event, AutoDisable turns the
' device off after a read, and ClearInput drops the reads still queued. Lines appended while the
' device is disabled are not read.

Public Class OPOSScanner

    Public Event DataEvent(ByVal Status As Integer)

    Private WithEvents m_timer As System.Windows.Forms.Timer
    Private m_strFile As String
    Private m_lngRead As Long
    Private ReadOnly m_queue As New Queue(Of String)
    Private m_context As Threading.SynchronizationContext
    Private m_blnPosted As Boolean

    Public Property DeviceEnabled As Boolean
    Public Property DataEventEnabled As Boolean
    Public Property AutoDisable As Boolean
    Public Property DecodeData As Boolean
    Public ReadOnly Property Claimed As Boolean
    Public ReadOnly Property ScanDataLabel As String = ""

    Public Function Open(ByVal DeviceName As String) As Integer
        Dim strFolder As String = System.Configuration.ConfigurationManager.AppSettings("ScannerFolder")
        If String.IsNullOrEmpty(strFolder) Then strFolder = IO.Path.GetTempPath()
        IO.Directory.CreateDirectory(strFolder)
        m_strFile = IO.Path.Combine(strFolder, DeviceName & ".txt")
        If Not IO.File.Exists(m_strFile) Then IO.File.WriteAllText(m_strFile, "")
        m_lngRead = New IO.FileInfo(m_strFile).Length
        m_context = If(Threading.SynchronizationContext.Current, New System.Windows.Forms.WindowsFormsSynchronizationContext())
        m_timer = New System.Windows.Forms.Timer With {.Interval = 100}
        m_timer.Start()
        Return 0
    End Function

    Public Function ClaimDevice(ByVal Timeout As Integer) As Integer
        _Claimed = m_timer IsNot Nothing
        Return If(_Claimed, 0, 1)
    End Function

    Public Function ReleaseDevice() As Integer
        _Claimed = False
        Return 0
    End Function

    Public Function Close() As Integer
        If m_timer IsNot Nothing Then m_timer.Dispose()
        m_timer = Nothing
        _Claimed = False
        m_queue.Clear()
        Return 0
    End Function

    Public Function ClearInput() As Integer
        m_queue.Clear()
        Return 0
    End Function

    Private Sub m_timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_timer.Tick
        For Each strLine As String In ReadNewLines()
            If DeviceEnabled AndAlso Claimed AndAlso strLine.Length > 0 Then
                m_queue.Enqueue(strLine)
                If AutoDisable Then DeviceEnabled = False
            End If
        Next
        ' The event is posted to the UI thread's queue rather than raised here, so that reads still
        ' arrive while a handler shows a modal dialog.
        If DataEventEnabled AndAlso m_queue.Count > 0 AndAlso Not m_blnPosted Then
            m_blnPosted = True
            m_context.Post(AddressOf RaiseDataEvent, Nothing)
        End If
    End Sub

    Private Sub RaiseDataEvent(ByVal state As Object)
        m_blnPosted = False
        If Not DataEventEnabled OrElse m_queue.Count = 0 Then Return
        _ScanDataLabel = m_queue.Dequeue()
        DataEventEnabled = False
        RaiseEvent DataEvent(0)
    End Sub

    Private Function ReadNewLines() As String()
        Using stream As New IO.FileStream(m_strFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            If stream.Length <= m_lngRead Then Return New String() {}
            stream.Position = m_lngRead
            Dim strText As String = New IO.StreamReader(stream).ReadToEnd()
            Dim intEnd As Integer = strText.LastIndexOf(ControlChars.Lf) + 1
            m_lngRead += System.Text.Encoding.UTF8.GetByteCount(strText.Substring(0, intEnd))
            Return strText.Substring(0, intEnd).Split({ControlChars.Lf}, StringSplitOptions.None).Select(Function(l) l.TrimEnd(ControlChars.Cr)).ToArray()
        End Using
    End Function

End Class
