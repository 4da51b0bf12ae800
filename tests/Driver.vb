Imports System.Reflection

''' <summary>
''' Drives the program's forms as their own code runs them: private handlers and fields are
''' reached by reflection, and a file or folder dialog is answered as a user would.
''' </summary>
Friend Module Driver

    Private Const AnyMember As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    Public Function Run(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, AnyMember).Invoke(target, args)
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Do Until t.GetField(name, AnyMember) IsNot Nothing
            t = t.BaseType
        Loop
        Return t.GetField(name, AnyMember).GetValue(target)
    End Function

    ''' <summary>
    ''' Once the dialog is on screen: types the file name and clicks Open or Save, or picks the
    ''' folder in the folder tree and clicks OK.
    ''' </summary>
    Public Sub Answer(ByVal dialog As CommonDialog, ByVal path As String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                Dim shown As Form = Field(dialog, "form")
                If shown Is Nothing OrElse Not shown.Visible Then Return
                timer.Stop()
                If TypeOf dialog Is FileDialog Then
                    CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = path
                    CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                Else
                    CType(dialog, FolderBrowserDialog).SelectedPath = path
                    CType(Field(dialog, "okButton"), Button).PerformClick()
                End If
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Waits for a message box, on whichever thread shows it, for at most fifteen seconds; closes
    ''' it and returns its text.
    ''' </summary>
    Public Function Dismiss() As String
        Dim box As Form = Nothing
        PumpUntil(Function()
                      box = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                      Return box IsNot Nothing
                  End Function, 15)
        If box Is Nothing Then Return ""
        box.BeginInvoke(New MethodInvoker(AddressOf box.Close))
        Return Field(box, "msgbox_text")
    End Function

    ''' <summary>Handles this thread's messages until the condition holds, for at most the given seconds.</summary>
    Public Sub PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 5)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>A folder of its own for one test.</summary>
    Public Function NewFolder() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "tsl-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(path)
        Return path
    End Function

    ''' <summary>
    ''' A .tsw file of count rows (x, y, z degrees, temperature) written by the sensor stand-in;
    ''' row i is made by rowAt(i).
    ''' </summary>
    Public Function Tsw(ByVal path As String, ByVal start As Date, ByVal count As Integer, ByVal rowAt As Func(Of Integer, Double())) As String
        Sensor.Sensor.WriteTsw(path, Enumerable.Range(0, count).Select(rowAt).ToList(), start)
        Return path
    End Function

    ''' <summary>frmGraph built as its Load builds it, up to the licence check where tests begin.</summary>
    Public Function NewGraphForm() As frmGraph
        Dim frm As New frmGraph()
        Run(frm, "setgraphinfo")
        Return frm
    End Function

End Module
