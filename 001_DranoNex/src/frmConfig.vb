Option Explicit On
Option Strict On

Imports CalreVo.Kernel
Imports CalreVo.Controls
Imports Volume_Artios_Server

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmConfig
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Dispose receives True from an explicit Dispose call and False from the finalizer.
        ' Managed components are released only in the first case, because during finalization they
        ' may already have been collected.
        Try
            If disposing Then
                ' The check guards against components being Nothing, which it is when no
                ' container-owned component was created.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            ' This call sits in Finally so the base form still releases its window handle and
            ' child controls if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pic_son07 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son02 As System.Windows.Forms.Label
    Friend WithEvents pic_son02 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son06 As System.Windows.Forms.Label
    Friend WithEvents pic_son06 As System.Windows.Forms.PictureBox

#End Region

    ''' <summary>
    ''' These fields are declared outside the designer region, so regenerating the designer code
    ''' leaves them untouched. Boolean flags start False and object references start Nothing until
    ''' assigned.
    ''' </summary>
    Private _FormulaireCharge As Boolean
    Private _SaisieEnregistree As Boolean
    Private _ObservateurModifie As Boolean
    ''' <summary>
    ''' Until it is assigned, this holds the eModeSaisie member whose value is zero, or plain zero
    ''' if no member has that value.
    ''' </summary>
    Private _ModeSaisie As eModeSaisie
    Private _Btn_OK_clic As Boolean
    Private _Btn_Escape_clic As Boolean
    Private _oBag As claBag
    Private _oGlobalSettings As claGlobalSettings

    Private _oLocal As ClaLocalisation

    Private _DemAuto_Cle As String
    Private _DemAuto_Existe As Boolean
    ''' <summary>
    ''' A DataView sorts and filters its table without copying rows, so edits made through it change
    ''' the underlying DataTable.
    ''' </summary>
    Private _dv_ListeConfigArtios As DataView
    Private _dv_ListeObservateur As DataView
    ''' <summary>
    ''' This starts as Nothing. The = operator treats Nothing and an empty string as equal, whereas
    ''' String.Equals does not.
    ''' </summary>
    Private _Ancien_Language As String
    Private _DataConfigArtios As claDataConfigArtios

End Class
