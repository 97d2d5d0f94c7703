' Prepares the main window on load: it shrinks the form to fit the primary screen's working area,
' applies the "de-ch" culture to two IP input boxes and places two setup group boxes at one spot
' so that only their visibility changes which page shows. When CheckNetworkAdapter reports two or
' more adapters, it sets Multinetwork and opens the network setup page instead, so the user picks
' an adapter before connecting.
Imports System.ComponentModel

Partial Public Class Main
    Inherits Form

    Public WithEvents cbChannel As ComboBox
    Public WithEvents PictureBox1 As PictureBox


    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' If either dimension is too large, the form takes the whole working area and scrolls, so
        ' every control stays reachable.
        If Screen.PrimaryScreen.WorkingArea.Width < Me.Width OrElse Screen.PrimaryScreen.WorkingArea.Height < Me.Height Then
            Me.Size = New System.Drawing.Size(Screen.PrimaryScreen.WorkingArea.Width, Screen.PrimaryScreen.WorkingArea.Height)
            Me.AutoScroll = True
        Else
            Me.AutoScroll = False
        End If

        cultInfo = System.Globalization.CultureInfo.CreateSpecificCulture("de-ch")

        cbChannel.SelectedIndex = 0

        mtbIPxPicoNew.Culture = cultInfo
        mtbIPDSPNew.Culture = cultInfo

        ' Both boxes share this point, so switching pages is only a matter of visibility.
        gbARVIGOSetup.Location = New System.Drawing.Point(12, 137)
        gbNetworkSetup.Location = New System.Drawing.Point(12, 137)
        gbARVIGOSetup.Visible = True
        gbNetworkSetup.Visible = False

        PictureBox1.SendToBack()

        Me.MSMenu.Renderer = New MyRenderer()

        cbPortNew.SelectedIndex = 0

        'check if the computer has more than one network interface
        Dim adapternumber As Integer = CheckNetworkAdapter()

        If adapternumber >= 2 Then
            btnRefreshNetwork.Visible = True
            Multinetwork = True

            MsgBox("Your computer has got more than one Network adapter. Please choose in the Network setup page the one you're using to communicate with your device.", MsgBoxStyle.SystemModal, "Choose your Network adapter")

            ' Setting index 0 needs the list to hold at least one entry.
            lbNetworkAdapter.SelectedIndex = 0

            gbARVIGOSetup.Visible = False
            gbNetworkSetup.Visible = True
            gbNetworkAdapter.Visible = True
            ' Connect, Disconnect and Identify stay hidden while the adapter choice is pending.
            btnConnect.Visible = False
            btnDisconnect.Visible = False
            btnIdentify.Visible = False
        Else
            Multinetwork = False
        End If


    End Sub



End Class
