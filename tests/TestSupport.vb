Imports System.Reflection

''' <summary>
''' What the test classes share: the program started once on the sample data beside the tests, as
''' frmWelcome's start does, and a way through the modal dialogs that its code opens.
''' </summary>
Friend Module TestSupport

    ''' <summary>
    ''' Runs StartApplication once (log, constants, sample data, forms, shift plans, logged off). The PDF
    ''' printer setting is pointed at the file the CUPS stand-in writes, and its start-up check is awaited.
    ''' </summary>
    Sub StartWithSampleData()
        If mysett IsNot Nothing Then Exit Sub
        If File.Exists("/etc/cups/shiftplan-pdf-target") Then pdfCreatorOutputFileName = File.ReadAllLines("/etc/cups/shiftplan-pdf-target")(0)
        StartApplication()
        Dim waited As Integer = 0
        Do Until pdfPrinterIsAvailable Or waited > 30000
            Threading.Thread.Sleep(200)
            waited += 200
        Loop
    End Sub

    ''' <summary>Calls a method of the object that its own code calls, private or not.</summary>
    Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Runs action while a timer answers each modal dialog it opens: onDialog may answer it (True), else
    ''' "Yes" is clicked where offered and the dialog is closed otherwise. Gives the dialogs' titles.
    ''' </summary>
    Function Dialogs(action As Action, Optional onDialog As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal And x.Visible)
                               If f Is Nothing Then Exit Sub
                               seen.Add(If(TypeOf f Is frmMessage, DirectCast(f, frmMessage).messageTitle, f.Name))
                               If onDialog IsNot Nothing AndAlso onDialog(f) Then Exit Sub
                               Dim yes = f.Controls.Find("btn_Answer_0_Yes", True)
                               If yes.Length > 0 Then CType(yes(0), Button).PerformClick() Else f.Close()
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

End Module
