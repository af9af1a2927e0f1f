Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Annuler As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents pan_Bas As System.Windows.Forms.Panel
    Friend WithEvents ongr_Config As System.Windows.Forms.TabControl
    Friend WithEvents ong_General As System.Windows.Forms.TabPage
    Friend WithEvents ong_Artios As System.Windows.Forms.TabPage
    Friend WithEvents chk_DemarrageAuto As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_Num_Port_Serveur As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_Num_Port_Serveur As CalreVo.Controls.VSCheckBox
    Friend WithEvents chk_ActiverArtios As CalreVo.Controls.VSCheckBox
    Friend WithEvents pan_ArtiosHaut As System.Windows.Forms.Panel
    Friend WithEvents txt_RepertoireArtios As CalreVo.Controls.VSTextBox
    Protected WithEvents gri_ListeConfigArtios As CalreVo.Controls.VSDataGrid
    Protected WithEvents ts_bar_ListeConfigArtios As System.Windows.Forms.ToolStrip
    Protected WithEvents ts_btn_ListeConfigArtios_Supprimer As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeConfigArtios_Modifier As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeConfigArtios_Dupliquer As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeConfigArtios_Nouveau As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_popr_ListeConfigArtios As System.Windows.Forms.ContextMenuStrip
    Protected WithEvents ts_pop_ListeConfigArtios_Nouveau As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeConfigArtios_Dupliquer As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeConfigArtios_Modifier As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeConfigArtios_Supprimer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_label_ListeConfigArtios_Titre As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ong_VoluEdit As System.Windows.Forms.TabPage
    Friend WithEvents ong_Genero As System.Windows.Forms.TabPage
    Friend WithEvents txt_VoluEdit_Editions As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_VoluEdit_Catalogues As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_VoluEdit_Documents As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_VoluEdit_Documents As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_VoluEdit_Repertoire As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_VoluEdit_Maj As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_Genero_Pics As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Genero_Reference As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_Genero_Maj As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_SMTP_Server As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_User_eMail As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_User_Name As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Nom_Societe As CalreVo.Controls.VSTextBox
    Friend WithEvents ong_Excel As System.Windows.Forms.TabPage
    Friend WithEvents txt_Excel_DateDefaut As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Excel_Annee As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Excel_Mois As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Excel_Jour As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Excel_CouleurNegatif As CalreVo.Controls.VSTextBox
    Friend WithEvents cbo_Language As CalreVo.Controls.VSLanguageBox
    Friend WithEvents grp_MultiPoste As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Tableur_Relais As CalreVo.Controls.VSCheckBox

End Class
