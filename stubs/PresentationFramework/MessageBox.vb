' Stand-in for the part of WPF's PresentationFramework that src/ calls: System.Windows.MessageBox.Show and its
' enums (WPF's numeric values), shown with the WinForms message box. Mono has no WPF; this assembly takes the
' real one's name and version so frmMainValida and frmNuevaRequisicion can load.
Imports WF = System.Windows.Forms

Namespace System.Windows
    Public Enum MessageBoxButton
        OK = 0
        OKCancel = 1
        YesNoCancel = 3
        YesNo = 4
    End Enum

    Public Enum MessageBoxImage
        None = 0
        Hand = 16
        [Stop] = 16
        [Error] = 16
        Question = 32
        Exclamation = 48
        Warning = 48
        Asterisk = 64
        Information = 64
    End Enum

    Public Enum MessageBoxResult
        None = 0
        OK = 1
        Cancel = 2
        Yes = 6
        No = 7
    End Enum

    Public NotInheritable Class MessageBox
        Private Sub New()
        End Sub

        Public Shared Function Show(messageBoxText As String) As MessageBoxResult
            Return Show(messageBoxText, "", MessageBoxButton.OK, MessageBoxImage.None)
        End Function

        Public Shared Function Show(messageBoxText As String, caption As String) As MessageBoxResult
            Return Show(messageBoxText, caption, MessageBoxButton.OK, MessageBoxImage.None)
        End Function

        Public Shared Function Show(messageBoxText As String, caption As String, button As MessageBoxButton) As MessageBoxResult
            Return Show(messageBoxText, caption, button, MessageBoxImage.None)
        End Function

        ' The WinForms button, icon and result values are the same numbers.
        Public Shared Function Show(messageBoxText As String, caption As String, button As MessageBoxButton, icon As MessageBoxImage) As MessageBoxResult
            Return CType(CInt(WF.MessageBox.Show(messageBoxText, caption, CType(CInt(button), WF.MessageBoxButtons), CType(CInt(icon), WF.MessageBoxIcon))), MessageBoxResult)
        End Function
    End Class
End Namespace
