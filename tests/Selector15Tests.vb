''' <summary>
''' Checks what Selector15 returns. Built without arguments or from a licence path, it reaches only
''' the Fed and NoTaxObj calculators. Built as a demo, it reaches only its own region. Cutoff dates
''' decide which calculator serves a date. Eff and Imp reduce a selection to its class name, and
''' Refused checks the message of an effectivity selection on 2015-08-01. The last test checks the
''' static year list and the shared revision history.
''' </summary>
Public Class Selector15Tests
    Private Shared Function Eff(ByVal Sel As ISelector, ByVal Id As pbTaxObjId, ByVal Y As Integer, ByVal M As Integer, ByVal D As Integer) As String
        Return Sel.SelectByEffectivityDate(Id, New Date(Y, M, D)).GetType().Name
    End Function
    Private Shared Function Imp(ByVal Sel As ISelector, ByVal Id As pbTaxObjId, ByVal Y As Integer, ByVal M As Integer, ByVal D As Integer) As String
        Return Sel.SelectByImplementationDate(Id, New Date(Y, M, D)).GetType().Name
    End Function
    Private Shared Sub Refused(ByVal Message As String, ByVal Sel As ISelector, ByVal Id As pbTaxObjId)
        ' In xUnit, Assert.Throws(Of Exception) matches the exact type. The selectors must throw a
        ' plain Exception, not a subclass, for these checks to pass.
        Assert.Equal(Message, Assert.Throws(Of Exception)(Function() Sel.SelectByEffectivityDate(Id, New Date(2015, 8, 1))).Message)
    End Sub

    <Fact>
    Public Sub LicensedCatalogSelectsFedAndNoTaxObjOnly()
        ' Both constructions refuse CA, yet Fed and NoTaxObj pass. So those two ids do not depend
        ' on the licence answer.
        For Each Sel As ISelector In {New Selector15(), New Selector15("/no/such/licence")}
            Assert.Equal("2015-C.2", Sel.Revision)
            Assert.Equal(2015, Sel.TaxYear)
            Assert.Equal("TheHelpFile", Sel.HelpFile)
            Assert.Equal("alteviaFed1501", Eff(Sel, pbTaxObjId.Fed, 2015, 3, 1))
            Assert.Equal("alteviaNoTaxObj", Eff(Sel, pbTaxObjId.NoTaxObj, 2015, 3, 1))
            Refused("Not Authorized", Sel, pbTaxObjId.CA)
        Next
    End Sub

    <Fact>
    Public Sub DemoCatalogSelectsOnlyItsRegion()
        Dim Sel As ISelector = New Selector15(True, pbTaxObjId.AL)
        Assert.Equal("2015-C.2", Sel.Revision)
        Assert.Equal("alteviaAL1301", Eff(Sel, pbTaxObjId.AL, 2015, 7, 31))
        Assert.Equal("alteviaAL1501", Eff(Sel, pbTaxObjId.AL, 2015, 8, 1))
        Refused("Not Authorized", Sel, pbTaxObjId.AK)
        ' Access comes from the demo flag, not from the region alone. IsValid needs mDemo to be
        ' True and a matching id, so a non-demo catalog for AL refuses AL.
        Refused("Not Authorized", New Selector15(False, pbTaxObjId.AL), pbTaxObjId.AL)
    End Sub

    <Fact>
    Public Sub CutoffsPickNewestFirst()
        Dim IdSel As ISelector = New Selector15(True, pbTaxObjId.ID)
        Assert.Equal("alteviaID1401", Eff(IdSel, pbTaxObjId.ID, 2014, 12, 31))
        Assert.Equal("alteviaID1401", Eff(IdSel, pbTaxObjId.ID, 2015, 7, 31))
        Assert.Equal("alteviaID1501", Eff(IdSel, pbTaxObjId.ID, 2015, 8, 5))
        Assert.Equal("alteviaID1502", Eff(IdSel, pbTaxObjId.ID, 2015, 8, 10))
        Assert.Equal("alteviaID1502", Eff(IdSel, pbTaxObjId.ID, 2016, 1, 1))
        Dim PaSel As ISelector = New Selector15(True, pbTaxObjId.PA)
        Assert.Equal("alteviaPA1401", Eff(PaSel, pbTaxObjId.PA, 2015, 6, 30))
        Assert.Equal("alteviaPA1501", Eff(PaSel, pbTaxObjId.PA, 2015, 7, 15))
        Assert.Equal("alteviaPA1502", Eff(PaSel, pbTaxObjId.PA, 2015, 8, 1))
    End Sub

    <Fact>
    Public Sub UnknownIdIsRefusedBeforeItIsInvalid()
        ' 999 names no member of the enum. The licensed catalog refuses it first. The demo catalog
        ' for region 999 passes IsValid, because mDemo is True and the ids match, and only then
        ' reports the id as invalid.
        Dim Unknown As pbTaxObjId = CType(999, pbTaxObjId)
        Refused("Not Authorized", New Selector15(), Unknown)
        Refused("Invalid Tax Object Id", New Selector15(True, Unknown), Unknown)
    End Sub

    <Fact>
    Public Sub ImplementationDateRules()
        Dim Sel As ISelector = New Selector15()
        Assert.Equal("alteviaMO1401", Imp(Sel, pbTaxObjId.MO, 2015, 1, 4))
        Assert.Equal("alteviaMO1501", Imp(Sel, pbTaxObjId.MO, 2015, 1, 5))
        Assert.Equal("alteviaDC1501", Imp(Sel, pbTaxObjId.DC, 2015, 1, 27))
        Assert.Equal("alteviaDC1502", Imp(Sel, pbTaxObjId.DC, 2015, 1, 28))
        Assert.Equal("alteviaND1501", Imp(Sel, pbTaxObjId.ND, 2015, 6, 9))
        Assert.Equal("alteviaND1502", Imp(Sel, pbTaxObjId.ND, 2015, 6, 10))
        Assert.Equal("Not Authorized", Assert.Throws(Of Exception)(Function() Imp(Sel, pbTaxObjId.AL, 2015, 8, 1)).Message)
        Assert.Equal("alteviaAL1501", Imp(New Selector15(True, pbTaxObjId.AL), pbTaxObjId.AL, 2015, 8, 1))
    End Sub

    <Fact>
    Public Sub YearsAndRevisionHistory()
        Assert.Equal({2015}, Selector15.AvailableYears)
        Dim Revisions = Selector15.CatalogRevisions
        Assert.Equal(11, Revisions.Count)
        Assert.Equal("2015-C.2", Revisions(0).RevisionCode)
        Assert.Equal("2015-A.4", Revisions(10).RevisionCode)
        Assert.Equal(New Date(2014, 12, 30), Revisions(10).ReleaseDate)
        ' Assert.Same shows that a catalog's Revisions is the shared list from
        ' Selector15.CatalogRevisions, not a copy. A change made through one instance shows in all
        ' of them.
        Assert.Same(Revisions, New Selector15(True, pbTaxObjId.AL).Revisions)
    End Sub
End Class
