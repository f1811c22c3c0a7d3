''' <summary>
''' Holds application-wide state as module-level globals: screen metrics, loading flags, folder
''' paths, and the current work phase in gTyovaihe. frmMDI fills in the paths and the work phase at
''' startup. KaynnistaTyovaihe then uses gTyovaihe to choose which form to open inside the MDI
''' window.
''' </summary>
Module Globalit

    Public gScrollKorkeusVaaka As Single = 45
    Public gScrollLeveysPysty As Single = 20

    Public gMDIformiLatautumassa As Boolean = True
    Public gKaikkiPvktKaynnissa As Boolean = False

    Public gJuurenPolku As String
    Public gSoftanPolku As String
    Public gFirmanPolku As String
    Public gYrityksenNimi As String
    Public gTilikaudenNimi As String
    Public gTilirungonNimi As String
    Public gAppPath As String
    Public gDemoversio As Boolean

    Public gTpSarakkeita As Integer

    '-------------------------------------------------------------

    Public myDataSet As DataSet
    Public gTyovaihe As String
    Public gMaxTahtia As Integer

    ' ======================================================================
    ' ==========================
    Public Sub KaynnistaTyovaihe()

        ' Käynnistetään aluksi käyttäjän määrää käsittelyvaihe
        ' gTyovaihe:

        If gTyovaihe = "tilirunkolaskelmavertailu" Then

            ' MdiParent is set before Show so that the default form instance opens as a child
            ' inside frmMDI.
            frmTpLahtoC.MdiParent = frmMDI
            frmTpLahtoC.Show()

        End If


    End Sub
End Module
