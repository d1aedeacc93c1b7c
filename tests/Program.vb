Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Steps that the tests share: the program started once in the runner's folder (a temporary
''' folder, see .ci/run), the forms it opens, and the message boxes that error paths open.
''' </summary>
Module Program

    ''' <summary>
    ''' The program's default form instances, as its own code reaches them.
    ''' </summary>
    Public ReadOnly Property Forms As TFS_TESTS.My.MyProject.MyForms
        Get
            Return TFS_TESTS.My.MyProject.Forms
        End Get
    End Property

    Public ReadOnly Property Root As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>
    ''' Starts the program as its start form does, with saved headphone figures, unless it runs.
    ''' </summary>
    Public Sub Start()
        If Forms.InitialChoice.Visible Then Exit Sub
        File.WriteAllText(Path.Combine(Root, "Headphones.txt"), "100")
        File.WriteAllText(Path.Combine(Root, "Voltage.txt"), "2")
        Forms.InitialChoice.Show()
    End Sub

    Public Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Raises a control's event as a user's act would, through its protected On method.
    ''' </summary>
    Public Sub Raise(ByVal Control As Object, ByVal EventName As String, Optional ByVal Args As EventArgs = Nothing)
        Control.GetType().GetMethod("On" + EventName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Control, {If(Args, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' Runs Action, answering every message box that it opens with Answer; returns their texts.
    ''' </summary>
    Public Function Messages(ByVal Action As Action, Optional ByVal Answer As DialogResult = DialogResult.OK) As String
        Dim Texts As New Text.StringBuilder
        Dim Closer As New Timer With {.Interval = 100}
        AddHandler Closer.Tick,
            Sub()
                For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Box.GetType().Name <> "MessageBoxForm" Then Continue For
                    For Each Field In Box.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                        If Field.FieldType Is GetType(String) Then Texts.Append(Field.GetValue(Box)).Append(" ")
                    Next
                    Box.DialogResult = Answer
                Next
            End Sub
        Closer.Start()
        Try
            Action()
        Finally
            Closer.Dispose()
        End Try
        Return Texts.ToString()
    End Function

End Module
