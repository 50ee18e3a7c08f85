' Windows Forms front end for a fingerprint capture ActiveX control, AxSigIDp1, which saves scans
' as BMP, JPG or TIF files or returns BMP bytes for this form to write. The Init button must
' succeed before the capture buttons are enabled, and the Close button and form closing release
' the device again. Each save handler asks for a path, sets the control's low-res inclusion from
' chkLowRes, then calls the control. The low-res flag is set again before every capture, so a
' change to the checkbox takes effect on the next save.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The control writes the file itself and returns 1 for success or 2 for a cancel. Any other
    ''' return value shows no message.
    ''' </summary>
    Private Sub cmdBmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBmp.Click
        ' Declare and instantiate SaveFileDialog Object
        Dim dlgSave As New SaveFileDialog()
        ' Set Title 
        dlgSave.Title = "Save Fingerprint BMP"
        dlgSave.Filter = "BMP Files (*.bmp)|*.bmp"
        dlgSave.FilterIndex = 1

        ' Open Save File Dialog Box
        dlgSave.ShowDialog()

        ' The dialog's result is not checked, but a cancel leaves FileName empty on this new
        ' dialog, so nothing is captured.
        If dlgSave.FileName <> "" Then
            ' Set Low Res flag            
            If chkLowRes.Checked Then
                AxSigIDp1.SetLowResInclusion(True)
                ' Set low res file path
                Dim lowResFilename As String
                ' Drops the last four characters, meant to be the ".bmp" extension, and appends
                ' "lowres" with no extension. For example, C:\scans\f1.bmp gives
                ' C:\scans\f1lowres.
                lowResFilename = dlgSave.FileName.Substring(0, dlgSave.FileName.Length - 4)
                lowResFilename = lowResFilename + "lowres"
                AxSigIDp1.SetLowResInclusionFilepath(lowResFilename)
            Else
                AxSigIDp1.SetLowResInclusion(False)
            End If

            ' Invoke CreateBmp() Function
            Dim nRet As Integer
            nRet = AxSigIDp1.CreateBmp(dlgSave.FileName)
            If nRet = 1 Then
                MsgBox("File saved successfully.", MsgBoxStyle.OkOnly, "")
            ElseIf nRet = 2 Then
                MsgBox("User has canceled operation.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "")
            End If
        End If
    End Sub


    ''' <summary>
    ''' A return of 0 means success, and the buttons then go back to their pre-init state, where
    ''' only Init is usable. On failure the buttons stay enabled and the status label stays red.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Close Device
        Dim nRet As Integer
        nRet = AxSigIDp1.CloseDevice()
        If nRet = 0 Then
            ' Enable/Disable Buttons 
            cmdJpg.Enabled = False
            cmdTif.Enabled = False
            cmdBmp.Enabled = False
            cmdClose.Enabled = False
            cmdInit.Enabled = True
            cmdDelay.Enabled = False
            cmdBmpBuffer.Enabled = False
            chkLowRes.Enabled = False
            lblStatus.BackColor = System.Drawing.Color.Transparent
        Else
            lblStatus.BackColor = System.Drawing.Color.Red
            MsgBox("Failed to close fingerprint device.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, _
                    "Close failed")
        End If

    End Sub

    Private Sub cmdDelay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelay.Click
        'Get Delay in milliseconds from SigIDp
        Dim GetDelaytime As Double
        ' The control reports milliseconds, so 2500 shows as 2.5 seconds. The singular "second" is
        ' used only when the value is exactly 1.
        GetDelaytime = (AxSigIDp1.GetDialogDelay() / 1000)
        If (GetDelaytime <> 1) Then
            MsgBox("The current delay is " & GetDelaytime & " seconds.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                    "Current Dialog Delay")
        Else
            MsgBox("The current delay is " & GetDelaytime & " second.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                    "Current Dialog Delay")
        End If
    End Sub

    ''' <summary>
    ''' InitDevice returns 0 on success, which enables every capture control and turns the status
    ''' label green.
    ''' </summary>
    Private Sub cmdInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInit.Click

        ' Initialize Device
        Dim nRet As Integer
        nRet = AxSigIDp1.InitDevice()
        If nRet = 0 Then
            ' Enable/Disable Buttons 
            cmdJpg.Enabled = True
            cmdTif.Enabled = True
            cmdBmp.Enabled = True
            cmdClose.Enabled = True
            cmdInit.Enabled = False
            cmdDelay.Enabled = True
            cmdBmpBuffer.Enabled = True
            chkLowRes.Enabled = True
            lblStatus.BackColor = System.Drawing.Color.LawnGreen
        Else
            lblStatus.BackColor = System.Drawing.Color.Red
            MsgBox("Fingerprint device initialization failed!" & vbCrLf & vbCrLf & "Please check connectivity.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, _
                    "Initialization failed")
            ' MsgBox is modal, so the red status shows only while the failure message is open,
            ' then clears.
            lblStatus.BackColor = System.Drawing.Color.Transparent
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the BMP handler, with the control writing a JPG. The low-res path is derived
    ''' the same way, without an extension.
    ''' </summary>
    Private Sub cmdJpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJpg.Click
        ' Declare and instantiate SaveFileDialog Object
        Dim dlgSave As New SaveFileDialog()
        ' Set Title 
        dlgSave.Title = "Save Fingerprint JPG"
        dlgSave.Filter = "JPG Files (*.jpg)|*.jpg"
        dlgSave.FilterIndex = 1

        ' Open Save File Dialog Box
        dlgSave.ShowDialog()

        If dlgSave.FileName <> "" Then
            ' Set Low Res flag            
            If chkLowRes.Checked Then
                AxSigIDp1.SetLowResInclusion(True)
                ' Set low res file path
                Dim lowResFilename As String
                lowResFilename = dlgSave.FileName.Substring(0, dlgSave.FileName.Length - 4)
                lowResFilename = lowResFilename + "lowres"
                AxSigIDp1.SetLowResInclusionFilepath(lowResFilename)
            Else
                AxSigIDp1.SetLowResInclusion(False)
            End If

            Dim nRet As Integer
            nRet = AxSigIDp1.CreateJpg(dlgSave.FileName)
            If nRet = 1 Then
                MsgBox("File saved successfully.", MsgBoxStyle.OkOnly, "")
            ElseIf nRet = 2 Then
                MsgBox("User has canceled operation.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, _
                       "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the BMP handler, with CreateTif writing the file.
    ''' </summary>
    Private Sub cmdTif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTif.Click

        ' Declare and instantiate SaveFileDialog Object
        Dim dlgSave As New SaveFileDialog()
        ' Set Title 
        dlgSave.Title = "Save Fingerprint TIF"
        dlgSave.Filter = "TIF Files (*.tif)|*.tif"
        dlgSave.FilterIndex = 1

        ' Open Save File Dialog Box
        dlgSave.ShowDialog()

        If dlgSave.FileName <> "" Then

            ' Set Low Res flag
            If chkLowRes.Checked Then
                AxSigIDp1.SetLowResInclusion(True)
                ' Set low res file path
                Dim lowResFilename As String
                lowResFilename = dlgSave.FileName.Substring(0, dlgSave.FileName.Length - 4)
                lowResFilename = lowResFilename + "lowres"
                AxSigIDp1.SetLowResInclusionFilepath(lowResFilename)
            Else
                AxSigIDp1.SetLowResInclusion(False)
            End If

            Dim nRet As Integer
            nRet = AxSigIDp1.CreateTif(dlgSave.FileName)
            If nRet = 1 Then
                MsgBox("File saved successfully.", MsgBoxStyle.OkOnly, "")
            ElseIf nRet = 2 Then
                MsgBox("User has canceled operation.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, _
                       "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The combo text is taken as milliseconds.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo1.SelectedIndexChanged
        ' Set Delay in milliseconds to SigIDp
        On Error Resume Next
        ' With Resume Next, a non-numeric entry makes Convert.ToInt32 fail, the whole statement is
        ' skipped and the previous delay stays in effect.
        AxSigIDp1.SetDialogDelay(Convert.ToInt32(Combo1.Text))
    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Releases the device when the window closes even if Close was never pressed. The return
        ' value is ignored here.
        AxSigIDp1.CloseDevice()
    End Sub

    ''' <summary>
    ''' The control returns the image bytes instead of writing a file, and this handler writes them
    ''' with FileStream. No low-res file path is passed to the control, and the low-res copy is
    ''' written here under a name ending in "lowres.bmp".
    ''' </summary>
    Private Sub cmdBmpBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBmpBuffer.Click
        ' Declare and instantiate SaveFileDialog Object
        Dim dlgSave As New SaveFileDialog()
        Dim aBytes As Array, fs As System.IO.FileStream = Nothing, fl As System.IO.FileStream = Nothing
        ' Set Title 
        dlgSave.Title = "Save Fingerprint BMP"
        dlgSave.Filter = "BMP Files (*.bmp)|*.bmp"
        dlgSave.FilterIndex = 1

        ' Open Save File Dialog Box
        dlgSave.ShowDialog()

        If dlgSave.FileName <> "" Then
            ' Set Low Res flag        
            If chkLowRes.Checked Then
                AxSigIDp1.SetLowResInclusion(True)
            Else
                AxSigIDp1.SetLowResInclusion(False)
            End If

            ' The control's result is treated as a byte array. An empty array is read as a
            ' canceled capture.
            aBytes = CType(AxSigIDp1.BmpBufferBytes(), Array)

            ' From here on, any file open or write error ends at ErrHandler, which closes the files.
            On Error GoTo ErrHandler
            ' The high-res file is written first. The low-res file is only attempted after it
            ' succeeds.
            If aBytes.Length <> 0 Then
                fs = New System.IO.FileStream(dlgSave.FileName, System.IO.FileMode.Create, _
            System.IO.FileAccess.Write, System.IO.FileShare.None)
                fs.Write(aBytes, 0, aBytes.Length)
                fs.Close()

                Dim aLowBytes As Array
                If chkLowRes.Checked Then
                    aLowBytes = CType(AxSigIDp1.BmpBufferBytesLowRes(), Array)
                    Dim NameStr As String
                    ' For example, C:\scans\f1.bmp becomes C:\scans\f1lowres.bmp. Unlike the other
                    ' handlers, the extension is kept here.
                    NameStr = dlgSave.FileName.Substring(0, dlgSave.FileName.Length - 4) & "lowres.bmp"
                    fl = New System.IO.FileStream(NameStr, System.IO.FileMode.Create, _
                    System.IO.FileAccess.Write, System.IO.FileShare.None)
                    fl.Write(aLowBytes, 0, aLowBytes.Length)
                    fl.Close()
                End If
            Else
                ' Jumps without raising an error, so Err.Number stays 0 and ErrHandler shows the
                ' cancel message.
                GoTo ErrHandler
            End If
        End If
        Exit Sub

' Reached either by a runtime error, where Err.Number is nonzero, or by the empty-buffer jump,
' where it is zero. Closing a stream that was already closed has no effect, so both streams can be
' closed here whatever point was reached.
ErrHandler:
        If Not fs Is Nothing Then fs.Close()
        If Not fl Is Nothing Then fl.Close()
        If Err.Number <> 0 Then
            MsgBox("Failed to save file." & vbCrLf & vbCrLf & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, _
                   "")
            Exit Sub
        End If
        MsgBox("User has canceled operation.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, _
               "")
        Exit Sub

    End Sub

    ''' <summary>
    ''' The ActiveX control and the file dialogs need a single-threaded COM apartment on the UI
    ''' thread.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

End Class
