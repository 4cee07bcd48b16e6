' Checks of the LANTERIX host stand-in: a project file loaded by it answers chainage, offset, code and surface queries.
Imports LANTERIXApi

Public Class LANTERIXTests
    Private Shared Function LoadSample() As String
        ' The data folder is set before the path is built from it.
        ardLibraries.modPublics.zdat.filePaths.datafolder = IO.Path.Combine(IO.Path.GetTempPath(), "lanterix-test-data")
        Dim path = ardLibraries.modPublics.zdat.filePaths.datafolder & "project-" & Guid.NewGuid().ToString("N") & ".lxp"
        ' MC01 turns north at (100, 0). Its asserts put chainage 100 at its start, 200 at the
        ' corner and 300 at its end, with levels 10, 12 and 14 there. Surface EX has corner
        ' heights 0, 10, 20 and 30.
        IO.File.WriteAllLines(path, {
            "# two alignments, three strings, one surface",
            "ALIGNMENT MC01 1 100", "V 0 0 10", "V 100 0 12", "V 100 100 14",
            "ALIGNMENT MC02 1 0", "V 0 50 5", "V 50 50 5",
            "STRING LIP01 2 MC01 LIP", "P 0 -3 9.9", "P 90 -3 11.7",
            "STRING LIP02 2 MC01 RLIP", "P 0 4 10.1", "P 90 4 11.9",
            "STRING GR01 6 -", "P 10 10 1", "P 20 10 2 TOE",
            "SURFACE EX", "S 0 0 0", "S 10 0 10", "S 0 10 20", "S 10 10 30",
            "MODEL DESIGN MC01 LIP01", "EXISTING EX",
            "LAYER MC01 RLIP LIP 0.2 AC", "LAYER MC01 RLIP LIP 0.3 BASE", "SETTING MC01 SPEED 100 200 60", "SECTIONS MC01 100 150 190"})
        ' Loading fills the module-level alignment, string and surface data that every query below
        ' reads. Each test therefore reloads the file first.
        LanterixProject.Load(path)
        Return path
    End Function

    <Fact>
    Public Sub ProjectFileGivesChainageOffsetAndSurfaceElevation()
        IO.File.Delete(LoadSample())
        ' Point (50, 7) lies 50 along the first leg, so its chainage is 100 + 50 = 150. It lies 7
        ' to the left of travel, which is a negative offset.
        Assert.Equal(150, Alignments.returnChainage("MC01", 50, 7), 6)
        Assert.Equal(-7, Alignments.returnOffset("MC01", 50, 7), 6)          ' left of the eastbound leg
        ' Point (104, 30) lies 30 up the second leg, giving 200 + 30 = 230, and 4 to its right.
        Assert.Equal(230, Alignments.returnChainage("MC01", 104, 30), 6)     ' on the northbound leg
        Assert.Equal(4, Alignments.returnOffset("MC01", 104, 30), 6)
        ' At (2.5, 4) the surface gives 2.5 + 2 × 4 = 10.5. At (20, 4), outside its 10 by 10
        ' extent, the result is -9999.
        Assert.Equal(10.5, Surfaces.returnElevation("EX", 2.5, 4), 6)        ' the plane z = x + 2y
        Assert.Equal(-9999, Surfaces.returnElevation("EX", 20, 4))
        Assert.Equal(10.5, ardLibraries.modPublics.zdat.mysurface.BELVETEC_getC3DHeight("EX", 2.5, 4), 6)   ' filled for the maker's library too
        Assert.Equal(300, ardLibraries.modPublics.myalign.endingStation(ardLibraries.modPublics.myalign.findAlignment("MC01")), 6)
        Dim level, offset As Double
        Strings.returnCodeDetails("MC01", "LIP", 150, level, offset)
        ' LIP01 lies at Y -3, an offset of 3 to the right. Its level at X 50 is 9.9 + (11.7 − 9.9)
        ' × 50 / 90 = 10.9.
        Assert.Equal(3, offset, 6) : Assert.Equal(10.9, level, 6)
        Dim p As ardLibraries.BELVETECGeom.point = Nothing
        Alignments.returnPoint("MC01", 230, 4, p)
        ' The point found at chainage 230 and offset 4 is (104, 30). Its level is 12 + 2 × 30 /
        ' 100 = 12.6, between the level at the corner and the level at the end.
        Assert.Equal(104, p.X, 6) : Assert.Equal(30, p.Y, 6) : Assert.Equal(12.6, p.Z, 6)
        Assert.Equal({"MC01", "MC02"}, Lists.returnAlignmentList(Nothing))
        Assert.Equal(5, Lists.returnStringList(Nothing).Count)
    End Sub

    <Fact>
    Public Sub SubgradeLayersStackUnderTheDesign()
        IO.File.Delete(LoadSample())
        Dim layers = Strings.returnSubgradeData("MC01", 150)
        Assert.Equal(2, layers.Count)
        ' RLIP02 at X 50 is 10.1 + 1.8 × 50 / 90 = 11.1. The base layer's top lies 0.2 below that,
        ' at offset -4. Its bottom, at LIP's offset 3, lies 0.2 + 0.3 below 10.9.
        Dim base = layers(1).layerData                        ' the second layer starts where the first ends
        Assert.Equal(-4, base.rawTop.points(0).x, 6) : Assert.Equal(11.1 - 0.2, base.rawTop.points(0).y, 6)
        Assert.Equal(3, base.rawBottom.points.Last.x, 6) : Assert.Equal(10.9 - 0.5, base.rawBottom.points.Last.y, 6)
        Dim pairs = Model.returnSubgradeData(False).Single().sectionData
        ' There are 4 pairs: two layers, each across the two section ranges.
        Assert.Equal(4, pairs.Count)                          ' two layers, sections 100-150 and 150-190
        Assert.Equal("SPEED", Strings.returnRoadDesignSettings("MC01").Single().fID)
    End Sub

    <Fact>
    Public Sub SavedProjectLoadsBackWithItsRunTimeSurface()
        Dim path = LoadSample(), cancelled As Boolean
        ' Grid corners (0,0), (20,0), (0,20) and (20,20) take Z = 2X − Y + 1, which gives 1, 41,
        ' -19 and 21.
        Dim pts = {0, 20, 0, 20}.Zip({0, 0, 20, 20}, Function(x, y) New ardLibraries.BELVETECGeom.point(x, y, 2 * x - y + 1)).ToList()
        Utilities.CreateLANTERIXSurface("SAT-", "GRID", pts, True, False, cancelled, "Standard", Nothing, Nothing, Nothing)
        ' The triangle count is recorded before saving so it can be compared after the reload.
        Dim mysurface = ardLibraries.modPublics.zdat.mysurface, tris = mysurface.getSurfaceByNo(mysurface.findSurface("SAT-GRID")).triangles.Count
        LanterixProject.Save(path)
        ' The surface is removed from memory before loading, so the copy found afterwards can only
        ' have come from the saved file.
        mysurface.surfaces.RemoveAll(Function(e) e.name = "SAT-GRID")
        LanterixProject.Load(path)
        IO.File.Delete(path)
        Assert.Equal(tris, mysurface.getSurfaceByNo(mysurface.findSurface("SAT-GRID")).triangles.Count)
        ' On the reloaded surface, (5, 7) gives 2 × 5 − 7 + 1 = 4.
        Assert.Equal(4, Surfaces.returnElevation("SAT-GRID", 5, 7), 6)
        Assert.Equal(150, Alignments.returnChainage("MC01", 50, 7), 6) : Assert.Equal(-7, Alignments.returnOffset("MC01", 50, 7), 6)
        Assert.Equal(2, Strings.returnSubgradeData("MC01", 150).Count)
        ' The surface is removed again because it lives in shared module state that outlasts this
        ' test.
        mysurface.surfaces.RemoveAll(Function(e) e.name = "SAT-GRID")
    End Sub

    <Fact>
    Public Sub BadRecordNamesItsLine()
        Dim path = IO.Path.GetTempFileName()
        ' The second record has a non-numeric coordinate, so loading fails on that line.
        IO.File.WriteAllLines(path, {"ALIGNMENT A 1 0", "V 0 zero 0"})
        Dim ex = Assert.Throws(Of IO.InvalidDataException)(Sub() LanterixProject.Load(path))
        Assert.Contains("line 2", ex.Message)
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub LicenceCheckRefuses()
        Assert.False(ZENRATORLicensingManager.IsValidLicense("|CRPZ"))
    End Sub
End Class
