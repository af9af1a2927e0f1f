Imports CalreVo.Controls

''' <summary>
''' Règles propres des contrôles de CalreVo.Controls : une zone vérifie sa saisie quand
''' l'utilisateur la quitte, et une saisie refusée y garde le focus.
''' </summary>
Public Class ControlsTests

    ''' <summary>
    ''' Tape p_Texte dans la zone puis passe au bouton du formulaire ; True quand la zone a laissé
    ''' partir le focus (saisie acceptée).
    ''' </summary>
    Private Shared Function Saisir_Et_Quitter(ByVal p_Form As Form, ByVal p_Zone As VSTextBox, ByVal p_Texte As String) As Boolean
        ' The zone gets the focus before its text is set, so that moving the focus to the button
        ' makes the zone check its entry on leaving. DoEvents lets the pending focus messages run.
        ' A refused entry keeps the focus, so ContainsFocus tells whether the entry was accepted.
        p_Zone.Focus()
        p_Zone.Text = p_Texte
        ' The form built by Formulaire holds exactly one button, so First always finds it.
        p_Form.Controls.OfType(Of Button)().First().Focus()
        Application.DoEvents()
        Return Not p_Zone.ContainsFocus
    End Function

    Private Shared Function Formulaire(ByVal p_Zone As VSTextBox) As Form
        ' The form is shown because a hidden control cannot take the focus.
        Dim v_Form As New Form With {.ShowInTaskbar = False}
        ' The button sits at Top 30 so it does not overlap the zone at Top 0.
        v_Form.Controls.AddRange(New Control() {p_Zone, New Button With {.Top = 30}})
        v_Form.Show()
        Return v_Form
    End Function

    <Fact>
    Public Sub EmailTextBox_Refuse_Abc_Et_Accepte_Une_Adresse()
        ' With message boxes off, a refused entry does not open a box that would block the test.
        Dim v_Zone As New VSEmailTextBox With {.ShowMessageBoxOnError = False}
        Using v_Form As Form = Formulaire(v_Zone)
            Assert.False(Saisir_Et_Quitter(v_Form, v_Zone, "abc"))
            ' LbtnEnabled follows the last check: False after "abc", True after a valid address.
            Assert.False(v_Zone.LbtnEnabled)
            Assert.True(Saisir_Et_Quitter(v_Form, v_Zone, "a.b@example.org"))
            Assert.True(v_Zone.LbtnEnabled)
            Assert.Equal("a.b@example.org", v_Zone.BoxText)
        End Using
    End Sub

    <Fact>
    Public Sub TextBox_Numerique_Refuse_Un_Non_Nombre_Et_Hors_Bornes()
        ' An Int zone bounded from 1025 to 65535: "abc" is not a number, "80" is below 1025, and
        ' "15000" lies inside, so only the last entry is accepted.
        Dim v_Zone As New VSTextBox With {.BoxDataType = eTextBoxDataType.Int, .MinValue = 1025, .MaxValue = 65535}
        Using v_Form As Form = Formulaire(v_Zone)
            Assert.False(Saisir_Et_Quitter(v_Form, v_Zone, "abc"))
            Assert.False(Saisir_Et_Quitter(v_Form, v_Zone, "80"))
            Assert.True(Saisir_Et_Quitter(v_Form, v_Zone, "15000"))
            Assert.Equal("15000", v_Zone.Text)
            Assert.Equal("15000", v_Zone.BoxText)
        End Using
    End Sub

    ''' <summary>
    ''' Une saisie refusée, reprise d'un clic et corrigée, passe par tabulation à la zone suivante.
    ''' </summary>
    <Fact>
    Public Sub TextBox_Refusee_Puis_Corrigee_Passe_A_La_Zone_Suivante()
        Dim v_Zone As New VSTextBox With {.BoxDataType = eTextBoxDataType.Int}
        Dim v_Suivante As New VSComboBox With {.Top = 30}
        Using v_Form As New Form With {.ShowInTaskbar = False}
            v_Form.Controls.AddRange(New Control() {v_Zone, v_Suivante})
            v_Form.Show()
            v_Zone.Focus()
            v_Zone.Text = "abc"
            ' SelectNextControl works like Tab; the refused "abc" must keep the focus inside the
            ' zone.
            v_Form.SelectNextControl(v_Form.ActiveControl, True, True, True, True)
            Assert.True(v_Zone.ContainsFocus)
            ' Selecting the inner TextBox of the zone stands for the click that takes the entry
            ' back.
            v_Zone.Controls.OfType(Of TextBox)().First().Select()
            v_Zone.Text = "2530"
            ' "2530" is a valid Int, so this Tab moves on to the combo; DoEvents lets the focus
            ' change finish before the check.
            v_Form.SelectNextControl(v_Form.ActiveControl, True, True, True, True)
            Application.DoEvents()
            Assert.True(v_Suivante.ContainsFocus)
        End Using
    End Sub

    <Fact>
    Public Sub DataGrid_Sans_Ligne_Na_Pas_De_Ligne_Courante()
        Dim v_Table As New DataTable
        v_Table.Columns.Add("nom")
        Dim v_Grille As New VSDataGrid With {.DataSource = v_Table}
        Using v_Form As New Form With {.ShowInTaskbar = False}
            v_Form.Controls.Add(v_Grille)
            v_Form.Show()
            ' With an empty table the grid reports -1, not 0, as its current row.
            Assert.Equal(-1, v_Grille.CurrentRowIndex)
            v_Table.Rows.Add("a")
            v_Table.Rows.Add("b")
            ' The index is set through the DataGrid type and read back through VSDataGrid, so both
            ' must agree on index 1, the row "b".
            DirectCast(v_Grille, DataGrid).CurrentRowIndex = 1
            Assert.Equal(1, v_Grille.CurrentRowIndex)
        End Using
    End Sub

End Class
