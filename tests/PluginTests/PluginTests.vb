Imports System.Collections.Specialized
Imports System.IO
Imports DRADEVIO.bt.Library.UserAuth
Imports DRADEVIO.bt.Library.UserAuth.BiometricPlugin
Imports Microsoft.Win32

''' <summary>
''' Drives the enrollment dialog as the host does: shown with its auth data in Tag, its buttons
''' clicked by name, the reader reached through the COM stand-ins. The finger is a file named in
''' JOUMON_FINGER.
''' </summary>
Public Class PluginTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own directory under the temp path; Dispose deletes it with
    ''' everything the finger files put there.
    ''' </summary>
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_Rng As New Random()
    ''' <summary>
    ''' The form and its auth data are shared by ShowDialog, Find, Click and Status, so ShowDialog
    ''' (or an explicit new form) must come before any of them.
    ''' </summary>
    Private m_Form As JoumonMainForm
    Private m_AuthData As Hashtable

    Public Sub New()
        Directory.CreateDirectory(m_Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Form IsNot Nothing Then m_Form.Dispose()
        ' Clearing JOUMON_FINGER keeps the next test from starting with this test's finger on the
        ' reader.
        Environment.SetEnvironmentVariable("JOUMON_FINGER", Nothing)
        Directory.Delete(m_Dir, True)
    End Sub

    ''' <summary>Puts a new random finger on the reader and returns its template.</summary>
    Private Function PlaceFinger() As String
        ' Each call makes 1024 fresh random bytes, so two calls give two fingers that do not
        ' match, and the enroll-then-test case relies on this.
        Dim bytes(1023) As Byte
        m_Rng.NextBytes(bytes)
        Dim file As String = Path.Combine(m_Dir, Path.GetRandomFileName())
        System.IO.File.WriteAllBytes(file, bytes)
        Environment.SetEnvironmentVariable("JOUMON_FINGER", file)
        ' The Base64 of the file's bytes is what the test expects the enrolled template to be, as
        ' in the duplicate case where it is passed in as already enrolled.
        Return Convert.ToBase64String(bytes)
    End Function

    Private Sub ShowDialog(ParamArray enrolled() As String)
        Dim templates As New StringCollection
        templates.AddRange(enrolled)
        ' Built as the host builds it: the user plus the host's own template list, which the
        ' dialog adds the new template to.
        m_AuthData = New Hashtable From {{CConst.DN_USER, "alice"}, {CConst.DN_REGISTEREDTEMPLATELIST, templates}}
        m_Form = New JoumonMainForm With {.Tag = m_AuthData}
        ' Show rather than ShowDialog leaves the test in control; DoEvents lets the form's load
        ' handling run before any lookup.
        m_Form.Show()
        Application.DoEvents()
    End Sub

    Private Function Find(ByVal name As String) As Control
        ' The lookup is by name among the form's own Controls collection, so only controls placed
        ' directly on the form are found.
        Return m_Form.Controls(name)
    End Function

    Private Sub Click(ByVal name As String)
        DirectCast(Find(name), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks, and answers the MessageBox that the click shows; returns its text.</summary>
    Private Function ClickExpectingMessage(ByVal name As String) As String
        Dim text As String = Nothing
        ' The timer ticks through the message loop that the MessageBox runs while PerformClick is
        ' still blocked inside Click.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    ' Any open form other than the dialog is taken to be the message box.
                    If box IsNot m_Form Then
                        ' Stopped first so a later tick cannot close a second form.
                        timer.Stop()
                        ' The text is read from the box's non-public field msgbox_text; the first
                        ' button on the box is then clicked to close it.
                        text = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                        box.Controls.OfType(Of Button)().First().PerformClick()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        Click(name)
        timer.Dispose()
        ' Stays Nothing if no box opened before the click returned.
        Return text
    End Function

    Private Function Status(ByVal row As Integer) As String
        ' Column 1 holds the status; rows 0 to 2 are the enrollment steps and row 3 is the test
        ' row.
        Return CStr(DirectCast(Find("ResultDataGridView"), DataGridView).Rows(row).Cells(1).Value)
    End Function

    Private Shared Function Text(ByVal key As String) As String
        ' Expected texts come from the same resources the form uses, so the asserts do not depend
        ' on the text's language.
        Return CResourceUtility.GetResource(key)
    End Function

    <Fact>
    Public Sub EnrollsTestsAndReturnsTheNewTemplate()
        PlaceFinger()
        ShowDialog()
        Click("btnStart")
        Assert.Equal({Text("ITEM_STATUS_OK"), Text("ITEM_STATUS_OK"), Text("ITEM_STATUS_OK")}, {Status(0), Status(1), Status(2)})
        Assert.Equal(Text("RESULT_STATUS_SUCCESS"), Find("lblResultStatus").Text)
        ' OK stays disabled after a successful enrollment until the test row has passed.
        Assert.False(Find("btnOK").Enabled)

        Click("RunTestButton_Acs")
        Assert.Equal(Text("ITEM_STATUS_VERIFY_VERYGOOD"), Status(3))

        Click("btnOK")
        Assert.Equal(True, m_AuthData(CConst.DN_RESULT))
        Dim templates As StringCollection = m_AuthData(CConst.DN_REGISTEREDTEMPLATELIST)
        ' The host's list now holds exactly one entry, the same template put under
        ' DN_USERTEMPLATE.
        Assert.Equal(New String() {m_AuthData(CConst.DN_USERTEMPLATE)}, templates.Cast(Of String)())
        Assert.Equal(DialogResult.OK, m_Form.DialogResult)

        ' Opened without auth data in Tag, the dialog still closes with OK.
        m_Form.Dispose()
        m_Form = New JoumonMainForm
        m_Form.Show()
        Click("btnStart")
        Click("RunTestButton_Acs")
        Click("btnOK")
        Assert.Equal(DialogResult.OK, m_Form.DialogResult)
    End Sub

    <Fact>
    Public Sub RefusesAnEnrolledFingerAndFailsTheTestOfAnother()
        ' The finger on the reader is also in the enrolled list, so enrollment must stop as a
        ' duplicate.
        ShowDialog(PlaceFinger())
        Assert.Equal(Text("RESULT_STATUS_NG_DUPLICATE"), ClickExpectingMessage("btnStart"))
        Assert.Equal(Text("RESULT_STATUS_NG_DUPLICATE"), Find("lblResultStatus").Text)
        Assert.False(m_AuthData.Contains(CConst.DN_USERTEMPLATE))
        Assert.False(Find("btnOK").Enabled)

        Click("ClearButton")
        PlaceFinger()
        Click("btnStart")
        ' A second, different finger is placed after enrollment, so the test step gets a
        ' non-matching template.
        PlaceFinger()
        Click("RunTestButton_Acs")
        Assert.Equal(Text("ITEM_STATUS_VERIFY_NOTGOOD"), Status(3))
        Assert.False(Find("btnOK").Enabled)
    End Sub

    <Fact>
    Public Sub ShowsTheConnectionErrorWithoutAReader()
        Environment.SetEnvironmentVariable("JOUMON_FINGER", Nothing)
        ShowDialog()
        Assert.Equal(Text("ITEM_STATUS_NG_CONNECT_DEVICE"), ClickExpectingMessage("btnStart"))
        Assert.Equal(Text("ITEM_STATUS_START1"), Status(0))
        ' "-" marks a row that has not been reached.
        Assert.Equal("-", Status(1))
    End Sub

    <Fact>
    Public Sub ClearStartsOverAndCancelReturnsNoResult()
        PlaceFinger()
        ShowDialog()
        Click("btnStart")
        Click("ClearButton")
        Assert.Equal({Text("ITEM_STATUS_START1"), "-", "-", "-"}, {Status(0), Status(1), Status(2), Status(3)})
        Assert.True(Find("btnStart").Enabled)
        Assert.False(Find("btnOK").Enabled)

        Click("btnCancel")
        Assert.Equal(False, m_AuthData(CConst.DN_RESULT))
        Assert.Equal(DialogResult.Cancel, m_Form.DialogResult)
    End Sub

    <Fact>
    Public Sub TheTestOffLayoutHasNoTestRow()
        ' Writes under HKLM, so this test needs rights to that hive; Finally removes the value so
        ' other tests get the default layout.
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\SYVOZA JALNEVO\PSDAV2")
        key.SetValue("AU101_Test", "Off")
        Try
            PlaceFinger()
            ShowDialog()
            Assert.Equal(3, DirectCast(Find("ResultDataGridView"), DataGridView).Rows.Count)
            Assert.False(Find("RunTestButton_Acs").Visible)
            Click("btnStart")
            ' With the test row gone, OK is enabled as soon as enrollment succeeds.
            Assert.True(Find("btnOK").Enabled)
        Finally
            key.DeleteValue("AU101_Test")
        End Try
    End Sub

    <Fact>
    Public Sub ShiftWMarksTheVerifyRowGood()
        ShowDialog()
        ' Invokes the protected OnKeyUp as if Shift+W were released on the form.
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m_Form, {New KeyEventArgs(Keys.Shift Or Keys.W)})
        Assert.Equal(Text("ITEM_STATUS_VERIFY_GOOD"), Status(3))
    End Sub

    <Fact>
    Public Sub ConvertsTemplatesBetweenPpcAndX86()
        Dim converter As ITemplateConverter = New CTemplateConverter
        ' Blank input is answered before the device is reached: init has not run yet.
        Assert.Equal("", converter.ConvertPPCtoX86(""))
        Assert.Equal("", converter.ConvertX86toPPC("  "))

        Assert.True(converter.init())
        Dim ppc As String = converter.ConvertX86toPPC("AQIDBAUGBwg=")
        Assert.Equal("BAMCAQgHBgU=", ppc)
        ' Converting back returns the first input, so the two directions undo each other.
        Assert.Equal("AQIDBAUGBwg=", converter.ConvertPPCtoX86(ppc))
        converter.Dispose()
    End Sub

End Class
