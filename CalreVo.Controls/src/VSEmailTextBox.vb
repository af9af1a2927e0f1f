' Checks that typed text is an email address before the inherited text box accepts it. A rejected
' entry is selected and flagged with a message box or a salmon background, and the validation
' returns False. Empty or valid text restores the normal background and is copied into BoxText and
' TextBox1. LbtnEnabled is turned on only for a non-empty valid address.
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Public Class VSEmailTextBox
    Inherits VSTextBox

#Region "Declarations"
    Private _ShowMessageBoxOnError As Boolean = True
    ''' <summary>
    ''' Shared, so changing Msg_IncorrectEmail alters the message for every instance.
    ''' </summary>
    Private Shared _Msg_IncorrectEmail As String = "Adresse email incorrecte."
#End Region

#Region "Proprietes"
    <Category("Box"), _
    Description("indique si un messagebox doit etre affiché en cas d'erreur de saisie."), _
    DefaultValue(True)> _
    Public Property ShowMessageBoxOnError() As Boolean
        Get
            Return _ShowMessageBoxOnError
        End Get
        Set(ByVal value As Boolean)
            _ShowMessageBoxOnError = value
        End Set
    End Property
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property Msg_IncorrectEmail() As String
        Get
            Return _Msg_IncorrectEmail
        End Get
        Set(ByVal value As String)
            _Msg_IncorrectEmail = value
        End Set
    End Property
#End Region

#Region "Methodes"
    Protected Overrides Function f_Valider_Saisie(ByVal p_Text As String) As Boolean
        Return f_Valider_Saisie(p_Text, Nothing)
    End Function

    Protected Overrides Function f_Valider_Saisie(ByVal p_Text As String, ByRef p_Value As Object) As Boolean
        Const pattern As String = "^[a-z0-9_.-]+@[a-z0-9.-]{2,}\.[a-z]{2,}$"
        Dim regex As Regex = New Regex(pattern, RegexOptions.IgnoreCase)
        ' Blank or whitespace-only text skips the pattern and is accepted, though LbtnEnabled is
        ' turned off.
        If p_Text.Trim().Length > 0 Then
            If Not regex.IsMatch(p_Text) Then
                TextBox1.Select(0, TextBox1.Text.Length)
                If _ShowMessageBoxOnError Then
                    MsgBox(_Msg_IncorrectEmail, MsgBoxStyle.Exclamation, LabelText)
                Else
                    TextBox1.Select(0, TextBox1.Text.Length)
                    BoxBackColor = Color.LightSalmon
                End If
                LbtnEnabled = False
                Return False
            Else
                LbtnEnabled = True
            End If
        Else
            LbtnEnabled = False
        End If
        BoxBackColor = SystemColors.Window
        ' Unchanged text returns True without assigning p_Value.
        If BoxText = p_Text Then
            Return True
        Else
            BoxText = p_Text
            TextBox1.Text = BoxText
            p_Value = p_Text
            Return True
        End If
    End Function
#End Region

End Class
