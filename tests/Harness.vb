''' <summary>
''' Drives the program as a user does: starts MainForm on fresh databases and answers the modal
''' windows it opens (the terms, message boxes, the menu dialogs) from a timer that runs inside
''' their message loops.
''' </summary>
Public Module Harness

    ''' <summary>"caption: text" of every message box answered since the last start.</summary>
    Public Boxes As New List(Of String)
    Public Answer As DialogResult
    Public AcceptTerms As Boolean
    Private _handlers As New Dictionary(Of Type, Action(Of Form))
    Private WithEvents _timer As New Timer With {.Interval = 50}

    ''' <summary>Starts the program; fresh, on databases made anew from their schemas.</summary>
    Public Function StartMain(Optional ByVal accept As Boolean = True, Optional ByVal fresh As Boolean = True) As MainForm
        For Each name As String In New String() {"data/JugEX22.mdb", "data/SLOT.db", "data/demelog.txt"}
            If fresh Then IO.File.Delete(name)
        Next
        ' What a new process starts with.
        AppState.QuietMode = False
        AppState.BatchMode = False
        AppState.FixedSeed = False
        AppState.TermsAccepted = False
        Boxes.Clear()
        _handlers.Clear()
        Answer = DialogResult.Yes
        AcceptTerms = accept
        _timer.Start()
        Dim form As New MainForm()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Runs action on the next window of type T that opens, then closes it.</summary>
    Public Sub OnOpen(Of T As Form)(ByVal action As Action(Of T))
        _handlers(GetType(T)) = Sub(f) action(CType(f, T))
    End Sub

    Private Sub Answer_Windows(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        For Each window As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not window.Visible Then Continue For
            If TypeOf window Is TermsForm Then
                Dim terms As TermsForm = CType(window, TermsForm)
                If AcceptTerms Then terms.AcceptButton.PerformClick() Else terms.DeclineButton.PerformClick()
            ElseIf window.GetType().Name = "MessageBoxForm" Then
                Boxes.Add(window.Text & ": " & CStr(window.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(window)))
                window.DialogResult = Answer
            ElseIf _handlers.ContainsKey(window.GetType()) Then
                Dim handler As Action(Of Form) = _handlers(window.GetType())
                _handlers.Remove(window.GetType())
                ' Posted, so that a message box the handler opens is answered by the next tick.
                window.BeginInvoke(New MethodInvoker(Sub()
                                                         handler(window)
                                                         If window.Visible Then window.Close()
                                                     End Sub))
            End If
        Next
    End Sub

    ''' <summary>The key file that check() reads and the registration dialog writes.</summary>
    Public ReadOnly Property KeyFile() As String
        Get
            Return Replace(Application.ExecutablePath, "Gets6_JugEx.exe", "gt.dll")
        End Get
    End Property

    ''' <summary>The rows a grid shows.</summary>
    Public Function Rows(ByVal grid As DataGrid) As Integer
        If grid.DataSource Is Nothing Then Return 0
        Return CType(grid.DataSource, DataTable).Rows.Count
    End Function

End Module
