''' <summary>
''' Spin control that shows an IPv4 address as four zero-padded groups, "XXX . XXX . XXX . XXX" (21
''' characters). The groups start at offsets 0, 6, 12 and 18, and every edit acts on the selected
''' group.
''' </summary>
Public Class MasqueIP
    Inherits System.Windows.Forms.DomainUpDown

#Region " Déclartion "

    '///<summary>
    '///adresse IP au format X.X.X.X
    '///</summary>
    Private _Valeur As String

    '///<summary> 
    '///mesure la longueur des caractères présents dans le Text au format "XXX . XXX . XXX . XXX"
    '///</summary>
    Private _MesureCaractere() As Single

    ''' <summary>
    ''' The start is 0, 6, 12 or 18. A length of 0 means no group has been chosen yet, which the
    ''' spin buttons and GotFocus check.
    ''' </summary>
    Private _SelectionDebut As Integer
    Private _SelectionLongueur As Integer
    ''' <summary>
    ''' Value of the selected group, reloaded from the text each time the selection moves.
    ''' </summary>
    Private _NombreSaisie As Integer
    Private _NombreSaisieMax As Integer

    '///<summary>
    '///apparition d'une evenement lorsqu'il y a eu une modification de l'adresse IP
    '///</summary>
    Public Event ChangementValeur(ByVal sender As System.Object)
#End Region

    ''' <summary>
    ''' Arrow keys are taken from the base class so OnKeyDown can use them to step values and move
    ''' between groups instead of walking Items.
    ''' </summary>
    Sub New()
        '///<summary>
        '///pas de direction par les flèches directionnels
        '///</summary>
        Me.InterceptArrowKeys = False
        ' ReadOnly keeps the base class from rewriting the text on each key press, so that
        ' OnKeyPress alone edits the selected group.
        Me.ReadOnly = True
    End Sub

    '///<summary>
    '///propriété de l'adresse IP
    '///</summary>
    Public Overloads Property Valeur() As String
        Get
            Return _Valeur
        End Get
        Set(ByVal value As String)
            ' In VB, Nothing also equals "", so both fall back to the default address.
            If value <> "" Then
                _Valeur = value
            Else
                _Valeur = "192.168.0.10"
            End If
            ConvertirVersTexte()
            RaiseEvent ChangementValeur(Me)
        End Set
    End Property

#Region " Methodes Private "

    '///<summary>
    '///traduction de la valeur vers le format d'affichage
    '///</summary>
    Private Sub ConvertirVersTexte()
        ' The value must split into four dot-separated parts of at most three characters each.
        ' Fewer parts throw, and longer parts shift the fixed group offsets.
        Dim groupes = _Valeur.Split(".")
        MyBase.Text = groupes(0).PadLeft(3, "0") + " . " + groupes(1).PadLeft(3, "0") + " . " + groupes(2).PadLeft(3, "0") + " . " + groupes(3).PadLeft(3, "0")
        MesureCaracteresTexte()
    End Sub

    '///<summary>
    '///traduction du format d'affichage vers la valeur
    '///</summary>
    Private Sub ConvertirVersValeur()
        Dim groupes = Me.Text.Replace(" . ", ".").Split(".")
        ' Leading zeros are stripped, and an all-zero group is kept as one digit: "010" gives "10"
        ' and "000" gives "0".
        _Valeur = groupes(0).TrimStart("0").PadLeft(1, "0") + "." + groupes(1).TrimStart("0").PadLeft(1, "0") + "." + groupes(2).TrimStart("0").PadLeft(1, "0") + "." + groupes(3).TrimStart("0").PadLeft(1, "0")
        RaiseEvent ChangementValeur(Me)
    End Sub

    '///<summary>
    '///mesure la longueur des caractères présents dans le Text au format "XXX . XXX . XXX . XXX"
    '///</summary>
    Private Sub MesureCaracteresTexte()
        Dim Graphique = Me.CreateGraphics
        ' Cumulative widths: index i holds the width of the first i+1 characters, which
        ' OnMouseUp compares with the click X.
        ReDim _MesureCaractere(Me.Text.Length - 1)
        For i As Integer = 0 To _MesureCaractere.Length - 1
            _MesureCaractere(i) = Graphique.MeasureString(Me.Text.Substring(0, i + 1), Me.Font, Me.Width).Width
        Next
        Graphique.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Mouse up rather than click: Mono's up-down text box passes no click on to the control.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim _i As Integer = 0

        ' Finds the first character whose cumulative width passes the click. Index 3, the space
        ' after a group, still picks the group on the left.
        While (e.X > _MesureCaractere(_i)) And _i < _MesureCaractere.Length - 1
            _i += 1
        End While
        If _i <= 3 Then
            _SelectionDebut = 0
            _SelectionLongueur = 3
            _NombreSaisieMax = 255

        ElseIf _i <= 9 Then
            _SelectionDebut = 6
            _SelectionLongueur = 3
            _NombreSaisieMax = 255

        ElseIf _i <= 15 Then
            _SelectionDebut = 12
            _SelectionLongueur = 3
            _NombreSaisieMax = 255

        Else
            _SelectionDebut = 18
            _SelectionLongueur = 3
            _NombreSaisieMax = 255

        End If
        Me.Select(_SelectionDebut, _SelectionLongueur)
        ' The three-digit text converts implicitly, so "007" becomes 7.
        _NombreSaisie = Me.Text.Substring(_SelectionDebut, _SelectionLongueur)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        '///nombres 0 à 9 saisie autorisée
        If (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9) OrElse (e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9) Then
            ' Digits stay unhandled so OnKeyPress receives them. Every other key is marked handled
            ' after any arrow action.
            e.Handled = False

        Else '///saisie interdite
            '///Key.UP Incrémentation 
            If e.KeyCode = Keys.Up Then
                Incremente()

            ElseIf e.KeyCode = Keys.Down Then
                Decremente()

            ElseIf e.KeyCode = Keys.Left Then
                DeplacementGauche()

            ElseIf e.KeyCode = Keys.Right Then
                DeplacementDroite()

            End If
            e.Handled = True
        End If
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Me.SuspendLayout()
        If Char.IsDigit(e.KeyChar) Then
            ' Keeps the last two digits and appends the new one. 19 then 2 gives 192. 192 then 5
            ' gives 925, which is over 255, so it restarts at 5.
            _NombreSaisie = (_NombreSaisie Mod 100) * 10 + Int32.Parse(e.KeyChar)
            If _NombreSaisie > 255 Then
                _NombreSaisie = Int32.Parse(e.KeyChar)
            End If
            Me.Text = Me.Text.Substring(0, _SelectionDebut) + _NombreSaisie.ToString.PadLeft(_SelectionLongueur, "0") + Me.Text.Substring(_SelectionDebut + _SelectionLongueur)
            Me.Select(_SelectionDebut, _SelectionLongueur)
        End If

        ' Runs on every key press, so ChangementValeur fires even when a non-digit was rejected.
        ConvertirVersValeur()
        e.Handled = True
        Me.ResumeLayout()
    End Sub

    Public Overrides Sub UpButton()
        ' With no group chosen yet, the spin buttons act on the first one.
        If _SelectionLongueur = 0 Then SelectionParDefaut()
        Incremente()
    End Sub

    Public Overrides Sub DownButton()
        If _SelectionLongueur = 0 Then SelectionParDefaut()
        Decremente()
    End Sub

#Region " Incremente Decremente "
    Private Sub Incremente()
        _NombreSaisie += 1
        ' Wraps 255 to 0, and Decremente wraps 0 to 255.
        If _NombreSaisie > _NombreSaisieMax Then _NombreSaisie = 0
        Me.Text = Me.Text.Substring(0, _SelectionDebut) + _NombreSaisie.ToString.PadLeft(_SelectionLongueur, "0") + Me.Text.Substring(_SelectionDebut + _SelectionLongueur)
        Me.Select(_SelectionDebut, _SelectionLongueur)
        ConvertirVersValeur()
    End Sub

    Private Sub Decremente()
        _NombreSaisie -= 1
        If _NombreSaisie < 0 Then _NombreSaisie = _NombreSaisieMax
        Me.Text = Me.Text.Substring(0, _SelectionDebut) + _NombreSaisie.ToString.PadLeft(_SelectionLongueur, "0") + Me.Text.Substring(_SelectionDebut + _SelectionLongueur)
        Me.Select(_SelectionDebut, _SelectionLongueur)
        ConvertirVersValeur()
    End Sub

    Private Sub SelectionParDefaut()
        _SelectionDebut = 0
        _SelectionLongueur = 3
        _NombreSaisieMax = 255
        Me.Select(_SelectionDebut, _SelectionLongueur)
        _NombreSaisie = Me.Text.Substring(_SelectionDebut, _SelectionLongueur)
    End Sub

    Private Sub DeplacementDroite()
        ' At offset 18 there is no right neighbour, so the selection stays put. DeplacementGauche
        ' likewise stays at 0.
        If _SelectionDebut = 0 Then
            _SelectionDebut = 6
            _SelectionLongueur = 3
            _NombreSaisieMax = 255
        ElseIf _SelectionDebut = 6 Then
            _SelectionDebut = 12
            _SelectionLongueur = 3
            _NombreSaisieMax = 255
        ElseIf _SelectionDebut = 12 Then
            _SelectionDebut = 18
            _SelectionLongueur = 3
            _NombreSaisieMax = 255
        End If
        Me.Select(_SelectionDebut, _SelectionLongueur)
        _NombreSaisie = Me.Text.Substring(_SelectionDebut, _SelectionLongueur)

    End Sub
    Private Sub DeplacementGauche()
        If _SelectionDebut = 18 Then
            _SelectionDebut = 12
            _SelectionLongueur = 3
            _NombreSaisieMax = 255
        ElseIf _SelectionDebut = 12 Then
            _SelectionDebut = 6
            _SelectionLongueur = 3
            _NombreSaisieMax = 255
        ElseIf _SelectionDebut = 6 Then
            _SelectionDebut = 0
            _SelectionLongueur = 3
            _NombreSaisieMax = 255
        End If
        Me.Select(_SelectionDebut, _SelectionLongueur)
        _NombreSaisie = Me.Text.Substring(_SelectionDebut, _SelectionLongueur)

    End Sub
#End Region

    Private Sub MasqueIP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Only the first focus selects the first group. Later focus keeps the group last used.
        If _SelectionLongueur = 0 Then
            SelectionParDefaut()
        End If
    End Sub
End Class
