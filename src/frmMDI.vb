''' <summary>
''' Main MDI window. At startup it runs the version routine, builds the root folder path and checks
''' for a one-time activation marker. It then opens the work-phase form as a child window. The state
''' of that form is read from a file under gSoftanPolku when the window loads and written back to
''' the same file on exit. The menu handlers tile or cascade the child windows, or end the
''' application.
''' </summary>
Public Class frmMDI

    Private Sub mdi_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Versio.versio_historia()

        ' Takes only the drive letter of the current directory and adds a fixed folder, so a
        ' current directory of "D:\x" gives "D:\winyr\".
        gJuurenPolku = My.Computer.FileSystem.CurrentDirectory.Substring(0, 1) + ":\winyr\"

        If Not My.Computer.FileSystem.DirectoryExists(gJuurenPolku) Then
            My.Computer.FileSystem.CreateDirectory(gJuurenPolku)
        End If

        gSoftanPolku = gJuurenPolku
        gAppPath = My.Application.Info.DirectoryPath & "\"

        ' oletus on että ei ole demoversio
        gDemoversio = False

        '-----------------------------

        Dim tGromaNimi As String = My.Computer.FileSystem.CurrentDirectory.Substring(0, 1) + ":\asterits\groma.oma"

        ' The key is asked for only while the marker file is missing. A valid key creates the
        ' marker so that later starts skip the prompt. Any other input, including Cancel, shows a
        ' message and ends the process with End.
        If Not System.IO.File.Exists(tGromaNimi) Then

            Dim tgromastr As String = InputBox("Syötä käyttöönottoavain", "EldaTor " + gVersioPvm)

            If (tgromastr = "johtoreissu" Or tgromastr = "joikulaulu" Or tgromastr = "juoksumatto") Then

                Dim thakem As String = My.Computer.FileSystem.CurrentDirectory.Substring(0, 1) + ":\asterits"
                If Not System.IO.Directory.Exists(thakem) Then
                    System.IO.Directory.CreateDirectory(thakem)
                End If

                Dim groma As System.IO.StreamWriter = System.IO.File.CreateText(tGromaNimi)

                groma.WriteLine("x")
                groma.Flush()
                groma.Close()

            Else

                MsgBox("Käyttöönottoavain ei kelpaa")
                End

            End If

        End If

        Me.Text = "EldaTor    (C) Lannenex Oy Synonor " + gVersioPvm

        Me.WindowState = FormWindowState.Maximized

        ' When no phase has been chosen yet, the phase defaults to the account-structure
        ' comparison, so the branch below always runs on a first start.
        If gTyovaihe = "" Then

            gTyovaihe = "tilirunkolaskelmavertailu"

        End If

        ' Käynnistetään aluksi käyttäjän määrää käsittelyvaihe

        If gTyovaihe = "tilirunkolaskelmavertailu" Then

            frmTpLahtoC.MdiParent = Me
            frmTpLahtoC.Show()

            ' Lomake on ladattu: seurantakohteiden listat täytetään ja niiden valinnat palautetaan.
            gMDIformiLatautumassa = False
            AlustaKustannuspaikkaCombot()
            ' Restores the saved field values of frmTpLahtoC from tplahtoc.oma. This is the file
            ' that the exit handler writes with se_TallennaFormi.
            se_LueFormi(gSoftanPolku & "tplahtoc.oma", frmTpLahtoC, 2)

        End If


    End Sub

    Private Sub LopetaToolStripMenuItem_Click(sender As Object, e As EventArgs)

        End

    End Sub

    Private Sub IkkunaToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub VierekkäinToolStripMenuItem_Click(sender As Object, e As EventArgs)

        LayoutMdi(MdiLayout.TileVertical)

    End Sub

    Private Sub AllekkainToolStripMenuItem_Click(sender As Object, e As EventArgs)

        LayoutMdi(MdiLayout.TileHorizontal)

    End Sub

    Private Sub LimittäinToolStripMenuItem_Click(sender As Object, e As EventArgs)

        LayoutMdi(MdiLayout.Cascade)

    End Sub

    ' ----------------
    Private Sub LopetaToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles LopetaToolStripMenuItem.Click

        If gTyovaihe = "tilirunkolaskelmavertailu" Then

            ' The state is saved before End, because End stops the process at once and no later
            ' event could save it.
            se_TallennaFormi(gSoftanPolku + "tplahtoc.oma", frmTpLahtoC)

        End If

        End

    End Sub

    Private Sub TiedostoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TiedostoToolStripMenuItem.Click

    End Sub
End Class
