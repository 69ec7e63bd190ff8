Imports System.IO

''' <summary>
''' Choix du fichier machine (*.FMC du dossier Machines de l'installation) : sFichierMachine et
''' sNomMachine ne changent qu'à la validation. Au premier démarrage une machine est toujours
''' choisie, puisque ChargeOptions ouvre sFichierMachine.
''' </summary>
Public Class frmFastMac

    Private Sub frmFastMac_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sRepertoireMachines As String = sRepertoireInstallation & "Machines"
        If Directory.Exists(sRepertoireMachines) Then
            For Each sFichier As String In Directory.GetFiles(sRepertoireMachines, "*.FMC")
                lbMachines.Items.Add(Path.GetFileNameWithoutExtension(sFichier))
            Next
        End If
        If lbMachines.Items.Count > 0 Then
            lbMachines.SelectedIndex = Math.Max(0, lbMachines.Items.IndexOf(sNomMachine))
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ChoisirMachineSelectionnee()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmFastMac_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Sans machine encore choisie, celle qui est sélectionnée est prise
        If sFichierMachine = "" Then ChoisirMachineSelectionnee()
    End Sub

    Private Sub ChoisirMachineSelectionnee()
        If lbMachines.SelectedIndex < 0 Then Exit Sub
        sNomMachine = CStr(lbMachines.SelectedItem)
        sFichierMachine = sRepertoireInstallation & "Machines/" & sNomMachine & ".FMC"
    End Sub

End Class
