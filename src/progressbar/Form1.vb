' Animates a marquee-style progress bar built from two PictureBoxes on a form, and lets the form
' change its colours, size, speed and margin at run time. ClassPBar places a sliding block over a
' background panel. Each timer tick calls Stega, which moves, shrinks or grows the block by one
' step. Form1 keeps the current settings in fields and builds the bar on load. After each colour
' or text change it passes those settings to settings, which resizes both boxes and puts the block
' back at the left.
Imports System.Drawing
Imports System.ComponentModel
Namespace progressbar
Public Class ClassPBar
    Private pBox As New PictureBox
    Private pboxBG As New PictureBox
    ''' <summary>
    ''' Full width of the block, one fifth of the bar's width, used by Stega as the target width.
    ''' </summary>
    Private pWidth As Integer

    Public Sub New(ByVal formular As Form, ByVal PBarStorlek As Size, _
                    ByVal Plats As Point, ByVal farg As Color, ByVal bgFarg As Color)

        pboxBG.BorderStyle = BorderStyle.Fixed3D
        pBox.BorderStyle = BorderStyle.FixedSingle

        pBox.BackColor = farg
        ' The block is 75% of the bar's height and sits 12.5% down, so it is centred vertically.
        ' For a 180x25 bar it is 36 wide and 19 high (18.75 rounds) at Y+3.
        pBox.Location = New Point(Plats.X, Plats.Y + PBarStorlek.Height * 0.125)
        pBox.Size = New Size(PBarStorlek.Width / 5, PBarStorlek.Height * 0.75)
        pWidth = pBox.Size.Width

        pboxBG.BackColor = bgFarg
        pboxBG.Location = Plats
        pboxBG.Size = PBarStorlek

        ' The block is added before the background, so it stays in front of it in z-order.
        formular.Controls.Add(pBox)
        formular.Controls.Add(pboxBG)
    End Sub
    ''' <summary>
    ''' Each call is one animation frame. With bar left 10, width 180, margin 4 and step 1, the
    ''' 36-wide block slides until its right edge reaches 188. It then shrinks with its right edge
    ''' fixed down to width 0. It restarts 1 wide at X 14 and grows to 32, within the margin of full
    ''' width, before sliding again.
    ''' </summary>
    Public Sub Stega(ByVal PixelsPerStep As Integer, ByVal marginal As Integer)


        ' The block has shrunk away at the right end, so restart it one pixel wide just inside the
        ' left edge.
        If Me.pBox.Width <= 0 Then

            Me.pBox.Location = New Point(pboxBG.Left + marginal, pBox.Top)
            Me.pBox.Width = 1

        ElseIf Me.pWidth <= Me.pBox.Width + marginal And Me.pWidth >= Me.pBox.Width - marginal Then
            ' The width is within plus or minus marginal of full width, so the block slides. Once
            ' it reaches the right edge less half the margin, shrinking by the same step keeps its
            ' right edge in place.
            Me.pBox.Left += PixelsPerStep
            If Me.pBox.Left + Me.pBox.Width >= Me.pboxBG.Left + Me.pboxBG.Width - marginal * 0.5 Then
                Me.pBox.Width -= PixelsPerStep
            End If
        Else
            ' A partly shrunk block away from the left start keeps sliding and shrinking. At the
            ' start position it grows instead.
            If Me.pBox.Width < Me.pWidth And Me.pBox.Left > Me.pboxBG.Left + marginal Then
                Me.pBox.Left += PixelsPerStep
                Me.pBox.Width -= PixelsPerStep
            Else
                Me.pBox.Width += PixelsPerStep
            End If
        End If
    End Sub
    ''' <summary>
    ''' Repeats the constructor's geometry without adding controls, so each call also restarts the
    ''' animation from the left.
    ''' </summary>
    Public Function settings(ByVal PBarStorlek As Size, ByVal Plats As Point, ByVal farg As Color, ByVal bgFarg As Color)
        pBox.BackColor = farg
        pBox.Location = New Point(Plats.X, Plats.Y + PBarStorlek.Height * 0.125)
        pBox.Size = New Size(PBarStorlek.Width / 5, PBarStorlek.Height * 0.75)
        pWidth = pBox.Size.Width

        pboxBG.BackColor = bgFarg
        pboxBG.Location = Plats
        pboxBG.Size = PBarStorlek
    End Function
End Class

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Current settings: hast is pixels per step, bredd and hojd the bar size, and marginal the
    ''' margin passed to Stega.
    ''' </summary>
    Dim PBar As ClassPBar
    Dim col1 As Color = Color.LightBlue
    Dim col2 As Color = Color.WhiteSmoke
    Dim hast As Integer = 1
    Dim bredd As Integer = 180
    Dim hojd As Integer = 25
    Dim marginal As Integer = 4

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PBar = New ClassPBar(Me, New Size(bredd, hojd), New Point(10, 30), col1, col2)
    End Sub

    Private Sub UpdateSettings()
        PBar.settings(New Size(bredd, hojd), New Point(10, 30), col1, col2)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Timer1.Tick
        PBar.Stega(hast, marginal)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ColorDialog1.Color = col1
        Dim result As DialogResult = ColorDialog1.ShowDialog()
        If (result = DialogResult.OK) Then
            col1 = ColorDialog1.Color
        End If
        ' Runs even when the dialog is cancelled, which still resets the block's position.
        UpdateSettings()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ColorDialog1.Color = col2
        Dim result As DialogResult = ColorDialog1.ShowDialog()
        If (result = DialogResult.OK) Then
            col2 = ColorDialog1.Color
        End If
        UpdateSettings()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Try
            ' Only the texts 1, 2 and 3 are accepted as speed. Anything else, including empty
            ' text, clears the box and falls back to 1. Exceptions are discarded.
            Select Case sender.text
                Case "1", "2", "3"
                    hast = sender.text
                Case Else
                    sender.text = ""
                    hast = 1
            End Select
            UpdateSettings()
        Catch
        End Try
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        Try
            If IsNumeric(sender.text) Then
                ' Numeric text such as 12.7 is converted to Integer on assignment. A value too
                ' large for Integer throws, and the empty Catch discards it.
                bredd = sender.text
            Else
                bredd = 180
                sender.text = ""
            End If
            UpdateSettings()
        Catch
        End Try
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        Try
            If IsNumeric(sender.text) Then
                hojd = sender.text
            Else
                hojd = 25
                sender.text = ""
            End If
            UpdateSettings()
        Catch
        End Try
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        Try
            ' The literal text 0 is rejected. Other numeric text, including negative values,
            ' becomes the margin.
            If IsNumeric(sender.text) And (sender.text <> "0") Then
                marginal = sender.text
            Else
                marginal = 4
                sender.text = ""
            End If
            UpdateSettings()
        Catch
        End Try
    End Sub

End Class
End Namespace
