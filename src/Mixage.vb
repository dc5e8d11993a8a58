' Onglet Mix : volumes des pistes MIDI.
' Pistes 1 à 6 : les blocs HyperArp ; pistes 7 à 12 (les "autres") : piano rolls et batterie.
' AutorisVol autorise les volumes des six premières pistes, AutresV ceux des six autres ;
' Send envoie tous les volumes à la sortie MIDI (Form1.Send_AllVolumes, joint par MIXAGE_Création).
Public Class Mixage
    Inherits Panel

    Public Const NbPistes As Integer = 12
    Public PisteVolume As New List(Of TrackBar)
    Public muteVolume As New List(Of CheckBox) ' coché : le volume de la piste est envoyé
    Public AutorisVol As New CheckBox
    Public AutresV As New CheckBox
    Public Send As New Button

    Public Sub New()
        Dim i As Integer
        Me.BackColor = Color.White
        For i = 0 To NbPistes - 1
            Dim Nom As New Label
            Nom.Text = If(LangueIHM = "fr", "Piste ", "Track ") & Convert.ToString(i + 1)
            Nom.Location = New Point(10 + i * 70, 10)
            Nom.Size = New Size(60, 17)
            Me.Controls.Add(Nom)

            PisteVolume.Add(New TrackBar)
            PisteVolume(i).Orientation = Orientation.Vertical
            PisteVolume(i).Minimum = 0
            PisteVolume(i).Maximum = 127
            PisteVolume(i).TickFrequency = 16
            PisteVolume(i).Value = 100
            PisteVolume(i).Location = New Point(10 + i * 70, 30)
            PisteVolume(i).Size = New Size(45, 200)
            PisteVolume(i).Tag = i
            Me.Controls.Add(PisteVolume(i))

            Dim Valeur As New Label
            Valeur.Text = "100"
            Valeur.Location = New Point(10 + i * 70, 235)
            Valeur.Size = New Size(40, 17)
            Me.Controls.Add(Valeur)
            AddHandler PisteVolume(i).ValueChanged, Sub(s As Object, e As EventArgs) Valeur.Text = Convert.ToString(CType(s, TrackBar).Value)

            muteVolume.Add(New CheckBox)
            muteVolume(i).Text = "On"
            muteVolume(i).Checked = True
            muteVolume(i).Location = New Point(10 + i * 70, 255)
            muteVolume(i).Size = New Size(50, 20)
            Me.Controls.Add(muteVolume(i))
        Next

        AutorisVol.Text = If(LangueIHM = "fr", "Autoriser les volumes (pistes 1 à 6)", "Enable volumes (tracks 1 to 6)")
        AutorisVol.Location = New Point(10, 290)
        AutorisVol.Size = New Size(300, 20)
        Me.Controls.Add(AutorisVol)

        AutresV.Text = If(LangueIHM = "fr", "Autres volumes (pistes 7 à 12)", "Other volumes (tracks 7 to 12)")
        AutresV.Location = New Point(10, 315)
        AutresV.Size = New Size(300, 20)
        Me.Controls.Add(AutresV)

        Send.Text = If(LangueIHM = "fr", "Envoyer les volumes", "Send volumes")
        Send.Location = New Point(10, 345)
        Send.Size = New Size(160, 25)
        Me.Controls.Add(Send)

        ' Etat de départ, le même que celui que Nouv rétablit.
        AutresV.Enabled = False
        Send.Enabled = False
        VolumesEnabled(False)
        AutresV_False()
        AddHandler AutorisVol.MouseClick, AddressOf AutorisVol_MouseClick
        AddHandler AutresV.CheckedChanged, AddressOf AutresV_CheckedChanged
    End Sub

    Public Sub AutorisVol_MouseClick(sender As Object, e As MouseEventArgs)
        ' Le clic a déjà basculé Checked : il décide des six premiers volumes, d'AutresV et de Send.
        VolumesEnabled(AutorisVol.Checked)
        AutresV.Enabled = AutorisVol.Checked
        Send.Enabled = AutorisVol.Checked
        If Not AutorisVol.Checked Then
            AutresV.Checked = False
        End If
    End Sub

    Public Sub AutresV_CheckedChanged(sender As Object, e As EventArgs)
        If AutresV.Checked Then
            For i As Integer = 6 To NbPistes - 1
                PisteVolume(i).Enabled = True
                muteVolume(i).Enabled = True
            Next
        Else
            AutresV_False()
        End If
    End Sub

    Public Sub AutresV_False()
        For i As Integer = 6 To NbPistes - 1
            PisteVolume(i).Enabled = False
            muteVolume(i).Enabled = False
        Next
    End Sub

    Public Sub VolumesEnabled(ByVal Actif As Boolean)
        For i As Integer = 0 To 5
            PisteVolume(i).Enabled = Actif
            muteVolume(i).Enabled = Actif
        Next
    End Sub

End Class
