''' <summary>
''' Answers the dialogs a test's code opens (message boxes, input boxes, the program's own dialogs): each is
''' closed with Answer, an input box gets Input, and the text each showed is kept in Seen.
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Public Input As String = ""
    Private WithEvents Tmr As New Timer With {.Interval = 30}

    Public Sub New()
        Tmr.Start()
    End Sub

    Private Shared Function Descendants(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    Public Shared Function TextOf(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field IsNot Nothing Then Return CStr(field.GetValue(f))
        Return f.Text & " " & String.Join(" ", Descendants(f).OfType(Of Label).Select(Function(l) l.Text))
    End Function

    Private Sub Tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Seen.Add(TextOf(f))
            For Each t As TextBox In Descendants(f).OfType(Of TextBox)
                t.Text = Input
            Next
            Dim button As Button = Descendants(f).OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = Answer)
            If button IsNot Nothing Then button.PerformClick() Else f.DialogResult = Answer
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tmr.Stop()
        Tmr.Dispose()
    End Sub
End Class
