Imports System.Reflection

''' <summary>
''' What a user does, through the forms' own handlers: clicks, and the answers given to dialogs.
''' </summary>
Friend Module UserActions
    ''' <summary>Clicks a menu item, or a control of a window that isn't shown.</summary>
    Friend Sub click(ByVal item As Object)
        item.GetType.GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(EventArgs)}, Nothing).Invoke(item, {EventArgs.Empty})
    End Sub

    Friend Function controls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(controls(x)))
    End Function

    Friend Function press(ByVal text As String) As Action(Of Form)
        Return Sub(f) controls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function

    ''' <summary>Answers a file dialog with a file name.</summary>
    Friend Function fileName(ByVal name As String, ByVal button As String) As Action(Of Form)
        Return Sub(f)
                   Dim label As Control = controls(f).First(Function(c) c.Text = "File name:")
                   controls(f).OfType(Of ComboBox).OrderBy(Function(c) Math.Abs(c.Top - label.Top)).First.Text = name
                   press(button)(f)
               End Sub
    End Function
End Module
