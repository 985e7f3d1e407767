''' <summary>
''' Shows one message (About, Legal, start-up progress) in Label1. Callers set Label1.Text and show
''' the default instance with ShowDialog; OK closes it. The installer compiles this same file, so
''' it uses nothing beyond Windows Forms.
''' </summary>
Public Class frmMessage

End Class
