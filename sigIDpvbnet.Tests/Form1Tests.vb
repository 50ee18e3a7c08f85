''' <summary>
''' Drives Form1 as a user does: its buttons, with the save dialog and the message boxes answered
''' from here. The finger on the pad is a 40 x 60 image that each test writes.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own empty
    ''' temp folder, its own finger image and its own window, and Dispose removes them afterwards.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly finger As String = Path.Combine(folder, "finger.png")
    Private ReadOnly window As New Form1()
    Private ReadOnly messages As New List(Of String)
    Private saveAs As String

    Public Sub New()
        Directory.CreateDirectory(folder)
        Using image As New Bitmap(40, 60)
            image.Save(finger, ImageFormat.Png)
        End Using
        ' The pad reads the finger from the file named by this variable;
        ' InitializeWithNoPadReportsFailure clears it so that initialization fails.
        Environment.SetEnvironmentVariable("SIGIDP_SENSOR_IMAGE", finger)
        window.Show()
        ' Pumps pending messages so the shown window is fully created before any test checks
        ' Visible or the enabled buttons.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        window.Dispose()
        Directory.Delete(folder, True)
    End Sub

    Private Function Find(Of T As Control)(name As String) As T
        Return CType(window.Controls(name), T)
    End Function

    Private Function EnabledButtons() As String
        ' CheckBox derives from ButtonBase, so chkLowRes is listed too; names are sorted and
        ' space-joined so that an assertion can compare one fixed string.
        Return String.Join(" ", window.Controls.OfType(Of ButtonBase)().Where(Function(b) b.Enabled).Select(Function(b) b.Name).OrderBy(Function(n) n))
    End Function

    ''' <summary>
    ''' Clicks a button of the form; a save dialog it opens is answered with saveAs, and a message
    ''' box with OK once its text is kept in messages.
    ''' </summary>
    Private Sub Click(name As String)
        ' A Windows Forms timer ticks on the UI thread, so it still fires inside the modal loop of
        ' a dialog that PerformClick opens; leaving the Using block disposes the timer once the
        ' click returns.
        Using answer As New Timer With {.Interval = 20}
            AddHandler answer.Tick, AddressOf AnswerDialogs
            answer.Start()
            Find(Of Button)(name).PerformClick()
        End Using
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        ' The forms are copied to an array first, because clicking a dialog's button closes it and
        ' changes OpenForms while the loop runs.
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            Dim buttons = dialog.Controls.OfType(Of Button)()
            If dialog.GetType().Name = "MessageBoxForm" Then
                ' The message text is read by reflection from a non-public instance field of the
                ' box; its first button is then clicked as OK.
                messages.Add(CStr(dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog)))
                buttons.First().PerformClick()
            ElseIf dialog IsNot window Then
                dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.Text = "").Text = saveAs
                buttons.First(Function(b) b.Text = "Save").PerformClick()
            End If
        Next
    End Sub

    Private Shared Sub AssertImage(fileName As String, width As Integer, height As Integer, format As String)
        Using image As Image = Image.FromFile(fileName)
            Assert.Equal(New Size(width, height), image.Size)
            ' The converter turns a name such as "Jpeg" into the ImageFormat it names, so the
            ' check is on the encoding the file really has, not its extension.
            Assert.Equal(New ImageFormatConverter().ConvertFromString(format), image.RawFormat)
        End Using
    End Sub

    <Fact>
    Public Sub StartOpensTheWindow()
        Assert.True(window.Visible)
        Assert.Equal("SigPrint Client", window.Text)
        Assert.Equal("cmdInit", EnabledButtons())
    End Sub

    <Fact>
    Public Sub InitializeOpensThePadAndCloseSensorClosesIt()
        Click("cmdInit")
        Assert.Equal(Color.LawnGreen, Find(Of Label)("lblStatus").BackColor)
        Assert.Equal("chkLowRes cmdBmp cmdBmpBuffer cmdClose cmdDelay cmdJpg cmdTif", EnabledButtons())

        Click("cmdClose")
        Assert.Equal(Color.Transparent, Find(Of Label)("lblStatus").BackColor)
        Assert.Equal("cmdInit", EnabledButtons())
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub InitializeWithNoPadReportsFailure()
        Environment.SetEnvironmentVariable("SIGIDP_SENSOR_IMAGE", Nothing)
        Click("cmdInit")
        ' StartsWith is used because more text follows this prefix.
        Assert.StartsWith("Fingerprint device initialization failed!", messages.Single())
        Assert.Equal(Color.Transparent, Find(Of Label)("lblStatus").BackColor)
        Assert.Equal("cmdInit", EnabledButtons())
    End Sub

    <Fact>
    Public Sub CurrentDelayShowsThePickedEntryInSeconds()
        Click("cmdInit")
        Find(Of ComboBox)("Combo1").SelectedItem = "2500"
        Click("cmdDelay")
        Find(Of ComboBox)("Combo1").SelectedItem = "1000"
        Click("cmdDelay")
        ' Concatenating 2.5 uses the current culture's decimal separator, matching how the message
        ' is built. For example, 2500 becomes "2.5 seconds" and 1000 becomes "1 second", in the
        ' singular.
        Assert.Equal({"The current delay is " & 2.5 & " seconds.", "The current delay is 1 second."}, messages)
    End Sub

    <Theory>
    <InlineData("cmdJpg", ".jpg", "Jpeg")>
    <InlineData("cmdTif", ".tif", "Tiff")>
    <InlineData("cmdBmp", ".bmp", "Bmp")>
    Public Sub SaveWritesThePrintInTheButtonsFormatAndTheLowResCopyWhenChecked(buttonName As String, extension As String, format As String)
        Click("cmdInit")
        Find(Of CheckBox)("chkLowRes").Checked = True
        saveAs = Path.Combine(folder, "print" & extension)
        Click(buttonName)
        AssertImage(saveAs, 40, 60, format)
        ' The low-res copy inserts "lowres" before the extension and halves each side: 40 x 60
        ' becomes 20 x 30.
        AssertImage(Path.Combine(folder, "printlowres" & extension), 20, 30, format)

        ' The copy is deleted so that the count below sees only files from the second save.
        File.Delete(Path.Combine(folder, "printlowres" & extension))
        Find(Of CheckBox)("chkLowRes").Checked = False
        saveAs = Path.Combine(folder, "plain" & extension)
        Click(buttonName)
        AssertImage(saveAs, 40, 60, format)
        ' The finger, print and plain: no low-res copy once unchecked.
        Assert.Equal(3, Directory.GetFiles(folder).Length)
        Assert.Equal({"File saved successfully.", "File saved successfully."}, messages)
    End Sub

    <Fact>
    Public Sub BmpBufferWritesThePrintAndTheLowResCopy()
        Click("cmdInit")
        Find(Of CheckBox)("chkLowRes").Checked = True
        saveAs = Path.Combine(folder, "print.bmp")
        Click("cmdBmpBuffer")
        AssertImage(saveAs, 40, 60, "Bmp")
        AssertImage(Path.Combine(folder, "printlowres.bmp"), 20, 30, "Bmp")
        ' The buffer path shows no message box on success.
        Assert.Empty(messages)
    End Sub

    <Theory>
    <InlineData("cmdJpg")>
    <InlineData("cmdTif")>
    <InlineData("cmdBmp")>
    <InlineData("cmdBmpBuffer")>
    Public Sub SaveWithNoFingerOnThePadReportsCancel(buttonName As String)
        Click("cmdInit")
        ' Without the finger image, every save button reports a cancel and writes nothing.
        File.Delete(finger)
        saveAs = Path.Combine(folder, "print.bmp")
        Click(buttonName)
        Assert.Equal("User has canceled operation.", messages.Single())
        Assert.False(File.Exists(saveAs))
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesThePad()
        Click("cmdInit")
        Dim pad = Find(Of AxSIGIDPLib.AxSigIDp)("AxSigIDp1")
        window.Close()
        ' A nonzero result from CloseDevice after the window has closed is taken to mean the form
        ' already closed the pad.
        Assert.NotEqual(0S, pad.CloseDevice())
    End Sub

    <Fact>
    Public Sub WrapperCallBeforeTheControlIsActivatedThrows()
        ' A control that was never sited and created throws this exception on any wrapper call.
        Assert.Throws(Of AxHost.InvalidActiveXStateException)(Function() New AxSIGIDPLib.AxSigIDp().InitDevice())
    End Sub
End Class
