' Picks the concrete tax-object class for a jurisdiction id and a date, for the 2015 catalog. The
' shared constructor runs once and fills the shared revision list and available-years list. Every
' instance constructor then reads the first revision in that list to set the current revision code
' and the tax year. SelectByEffectivityDate first gates ids other than Fed and NoTaxObj through
' IsValid, then switches on the id and compares the date against fixed cutoffs in the catalog
' year. SelectByImplementationDate uses its own cutoffs for MO, DC and ND and hands every other id
' to SelectByEffectivityDate.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Altevia.TaxEngine.pbInterfaces2
Imports Altevia.TaxEngine.TaxObjects

''' <summary>
''' ClassInterfaceType.None stops COM from generating a class interface, so COM clients reach this
''' object only through the interfaces it implements.
''' </summary>
<ClassInterface(ClassInterfaceType.None)>
Public NotInheritable Class Selector15
    Inherits alteviaSelector
    ''' <summary>
    ''' A shared constructor runs once, before the first instance is built or any shared member is
    ''' used, so both lists exist and are filled before the instance constructors read Item(0) from
    ''' the revision list.
    ''' </summary>
    Shared Sub New()
        AddRevisionNotes()
    End Sub

    ''' <summary>
    ''' Passes an empty licence path to Init, which does the licence check and base initialization.
    ''' </summary>
    Sub New()
        Call Me.Init("")
    End Sub
    Sub New(ByVal LicPath As String)
        Call Me.Init(LicPath)
    End Sub
    ''' <summary>
    ''' This constructor creates no LicCheck and calls PbInitialize instead of Initialize. It sets
    ''' mRegion and mDemo before that call, and mRevision before copying the list, so the order
    ''' differs from Init while the end values match.
    ''' </summary>
    Sub New(ByVal Demo As Boolean, ByVal region As Integer)
        mRegion = region
        mDemo = Demo
        MyBase.PbInitialize()
        ' Item(0) is the first revision that AddRevisionNotes adds, 2015-C.2. The list is built
        ' newest first, so this is the latest revision. The shared constructor adds eleven
        ' entries, so index 0 always exists.
        mRevision = mCatalogRevisions.Item(0).RevisionCode
        ' The private shared field of the same name in this class hides the base member, so the
        ' MyBase qualifier is needed to hand the list to the base class rather than assign the
        ' field to itself.
        MyBase.mCatalogRevisions = mCatalogRevisions
        ' mCatalogYear is the constant 2015, so every instance reports tax year 2015.
        mTaxYear = mCatalogYear
    End Sub
    ''' <summary>
    ''' Creates the licence checker first, then runs the base Initialize, and only afterwards copies
    ''' the revision list and reads its first entry.
    ''' </summary>
    Private Sub Init(ByVal LicPath As String)
        mLic = New LicCheck(LicPath)
        mHelpFile = "TheHelpFile"
        MyBase.Initialize()
        MyBase.mCatalogRevisions = mCatalogRevisions
        mRevision = mCatalogRevisions.Item(0).RevisionCode
        mTaxYear = mCatalogYear
    End Sub
    ''' <summary>
    ''' Builds the revision history newest first; the constructors rely on that order when they take
    ''' Item(0). The Nothing checks create each list only if it is not already set, so entries are
    ''' added to whatever list exists.
    ''' </summary>
    Private Shared Sub AddRevisionNotes()
        If mAvailableYears Is Nothing Then mAvailableYears = New List(Of Integer)
        If mCatalogRevisions Is Nothing Then mCatalogRevisions = New List(Of ICatalogRevision)

        ' Runs once per type load through the shared constructor, so 2015 appears once in the
        ' list.
        mAvailableYears.Add(mCatalogYear)

        Dim tmp As New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "Fixes bug in CT table D for high income earners."
            ' Dates are built from mCatalogYear, so changing that constant moves every revision
            ' date except the one release date below that is fixed at 2014.
            .ImplementationDate = New Date(mCatalogYear, 10, 31)
            .EffectiveDate = New Date(mCatalogYear, 10, 31)
            .ReleaseDate = New Date(mCatalogYear, 10, 31)
            .RevisionCode = "2015-C.2"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "New ID W/H tables"
            .ImplementationDate = New Date(mCatalogYear, 8, 10)
            .EffectiveDate = New Date(mCatalogYear, 8, 10)
            .ReleaseDate = New Date(mCatalogYear, 8, 10)
            .RevisionCode = "2015-C.1"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "New Connecticut and Ohio W/H rules"
            .ImplementationDate = New Date(mCatalogYear, 8, 1)
            .EffectiveDate = New Date(mCatalogYear, 8, 1)
            .ReleaseDate = New Date(mCatalogYear, 8, 1)
            .RevisionCode = "2015-C"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "Baltimore county earnings statement bug fix."
            .ImplementationDate = New Date(mCatalogYear, 7, 2)
            .EffectiveDate = New Date(mCatalogYear, 7, 2)
            .ReleaseDate = New Date(mCatalogYear, 7, 2)
            .RevisionCode = "2015-B.5"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "City of Philidelphia"
            .ImplementationDate = New Date(mCatalogYear, 7, 1)
            .EffectiveDate = New Date(mCatalogYear, 7, 1)
            .ReleaseDate = New Date(mCatalogYear, 6, 25)
            .RevisionCode = "2015-B.4"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "North Dakota"
            .ImplementationDate = New Date(mCatalogYear, 6, 10)
            ' Effective from January 1 but implemented on June 10. SelectByImplementationDate uses
            ' June 10 as the ND cutoff, while the effectivity path uses August 1.
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 6, 10)
            .RevisionCode = "2015-B.3"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "City of New York"
            .ImplementationDate = New Date(mCatalogYear, 6, 1)
            .EffectiveDate = New Date(mCatalogYear, 6, 1)
            .ReleaseDate = New Date(mCatalogYear, 5, 12)
            .RevisionCode = "2015-B.2"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "2nd DC change for the year."
            .ImplementationDate = New Date(mCatalogYear, 1, 28)
            ' Implemented January 28 with effect from January 1. SelectByImplementationDate
            ' switches DC to the newer class on January 28.
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 1, 28)
            .RevisionCode = "2015-B.1"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "Fixes Bug in DC"
            .ImplementationDate = New Date(mCatalogYear, 1, 15)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 1, 15)
            .RevisionCode = "2015-B"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "Change for MO; See Help|Revision History for details."
            ' Its January 5 implementation date is the MO cutoff that SelectByImplementationDate
            ' uses.
            .ImplementationDate = New Date(mCatalogYear, 1, 5)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            .ReleaseDate = New Date(mCatalogYear, 1, 5)
            .RevisionCode = "2015-A.5"
        End With
        mCatalogRevisions.Add(tmp)

        tmp = New Altevia.TaxEngine.TaxObjects.AlteviaCatalogRevision()
        With tmp
            .Note = "New Release for 2015; See Help|Revision History for details."
            .ImplementationDate = New Date(mCatalogYear, 1, 1)
            .EffectiveDate = New Date(mCatalogYear, 1, 1)
            ' The release falls in the prior year because this build shipped before the catalog
            ' year began.
            .ReleaseDate = New Date(2014, 12, 30)
            .RevisionCode = "2015-A.4"
        End With
        mCatalogRevisions.Add(tmp)
    End Sub
    ''' <summary>
    ''' Returns a new tax object on each call; nothing is cached. Each cutoff test uses &gt;=, so a
    ''' date equal to the cutoff gets the newer class. The comparison includes the time of day, so
    ''' 2015-07-31 23:59 still counts as before August 1. Each id has at most two cutoffs, all in
    ''' 2015. Any 2016 date therefore gets the newest class, and any 2014 date gets the oldest.
    ''' </summary>
    Public Overrides Function SelectByEffectivityDate(ByVal ObjId As pbInterfaces2.pbTaxObjId, ByVal EffDate As Date) As ITaxObject
        Select Case ObjId
            ' This Case is empty so Fed and NoTaxObj skip the IsValid gate. Every other id must
            ' pass it, or the method throws before it builds any object.
            Case pbInterfaces2.pbTaxObjId.Fed, pbInterfaces2.pbTaxObjId.NoTaxObj
            Case Else
                If Not (Me.IsValid(ObjId)) Then Throw New Exception("Not Authorized")
        End Select

        Select Case ObjId
            Case pbInterfaces2.pbTaxObjId.Fed
                Return New alteviaFed1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.AL
                ' Typical single cutoff: EffDate 2015-08-01 returns alteviaAL1501, and EffDate
                ' 2015-07-31 returns alteviaAL1301.
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaAL1501(mDemo)
                Return New alteviaAL1301(mDemo)
            Case pbInterfaces2.pbTaxObjId.AK
                Return New alteviaAK1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.AZ
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaAZ1501(mDemo)
                Return New alteviaAZ1101(mDemo)
            Case pbInterfaces2.pbTaxObjId.AR
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaAR1502(mDemo)
                Return New alteviaAR1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.CA
                Return New alteviaCA1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.CO
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaCO1502(mDemo)
                Return New alteviaCO1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.CT
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaCT1502(mDemo)
                Return New alteviaCT1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.DE
                Return New alteviaDE1401(mDemo)
            Case pbInterfaces2.pbTaxObjId.DC
                Return New alteviaDC1502(mDemo)
            Case pbInterfaces2.pbTaxObjId.FL
                Return New alteviaFL0701(mDemo)
            Case pbInterfaces2.pbTaxObjId.GA
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaGA1501(mDemo)
                Return New alteviaGA1301(mDemo)
            Case pbInterfaces2.pbTaxObjId.HI
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaHI1502(mDemo)
                Return New alteviaHI1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.ID
                ' Cutoffs are tested latest first. If the August 1 test came first, it would also
                ' catch August 10 and later. Examples: August 12 gives ID1502, August 5 gives
                ' ID1501, and July 31 gives ID1401.
                If EffDate >= New Date(mCatalogYear, 8, 10) Then Return New alteviaID1502(mDemo)
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaID1501(mDemo)
                Return New alteviaID1401(mDemo)
            Case pbInterfaces2.pbTaxObjId.IL
                Return New alteviaIL1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.IN
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaIN1502(mDemo)
                Return New alteviaIN1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.IA
                Return New alteviaIA1301(mDemo)
            Case pbInterfaces2.pbTaxObjId.KS
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaKS1502(mDemo)
                Return New alteviaKS1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.KY
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaKY1502(mDemo)
                Return New alteviaKY1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.LA
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaLA1501(mDemo)
                Return New alteviaLA0901(mDemo)
            Case pbInterfaces2.pbTaxObjId.ME
                Return New alteviaME1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.MD
                Return New alteviaMD1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.MA
                Return New alteviaMA1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.MI
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaMI1501(mDemo)
                Return New alteviaMI1401(mDemo)
            Case pbInterfaces2.pbTaxObjId.MN
                Return New alteviaMN1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.MS
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaMS1501(mDemo)
                Return New alteviaMS0301(mDemo)
            Case pbInterfaces2.pbTaxObjId.MO
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaMO1502(mDemo)
                Return New alteviaMO1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.MT
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaMT1501(mDemo)
                Return New alteviaMT0501(mDemo)
            Case pbInterfaces2.pbTaxObjId.NE
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaNE1501(mDemo)
                Return New alteviaNE1301(mDemo)
            Case pbInterfaces2.pbTaxObjId.NV
                Return New alteviaNV0701(mDemo)
            Case pbInterfaces2.pbTaxObjId.NH
                Return New alteviaNH0701(mDemo)
            Case pbInterfaces2.pbTaxObjId.NJ
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaNJ1502(mDemo)
                Return New alteviaNJ1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.NM
                Return New alteviaNM1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.NY
                ' NY switches on June 1 rather than August 1, matching the effective date of
                ' revision 2015-B.2.
                If EffDate >= New Date(mCatalogYear, 6, 1) Then Return New alteviaNY1502(mDemo)
                Return New alteviaNY1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.NC
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaNC1502(mDemo)
                Return New alteviaNC1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.ND
                ' Before August 1 this returns ND1502, never ND1501. Only
                ' SelectByImplementationDate can return ND1501.
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaND1503(mDemo)
                Return New alteviaND1502(mDemo)
            Case pbInterfaces2.pbTaxObjId.OH
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaOH1502(mDemo)
                Return New alteviaOH1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.OK
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaOK1502(mDemo)
                Return New alteviaOK1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.OR
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaOR1502(mDemo)
                Return New alteviaOR1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.PA
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaPA1502(mDemo)
                ' Three ranges, tested latest first: August 1 or later gives PA1502, July 1 to
                ' July 31 gives PA1501, and earlier dates give PA1401.
                If EffDate >= New Date(mCatalogYear, 7, 1) Then Return New alteviaPA1501(mDemo)
                Return New alteviaPA1401(mDemo)
            Case pbInterfaces2.pbTaxObjId.PR
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaPR1501(mDemo)
                Return New alteviaPR1401(mDemo)
            Case pbInterfaces2.pbTaxObjId.RI
                Return New alteviaRI1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.SD
                Return New alteviaSD0701(mDemo)
            Case pbInterfaces2.pbTaxObjId.SC
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaSC1501(mDemo)
                Return New alteviaSC0301(mDemo)
            Case pbInterfaces2.pbTaxObjId.TN
                Return New alteviaTN0701(mDemo)
            Case pbInterfaces2.pbTaxObjId.TX
                Return New alteviaTX0701(mDemo)
            Case pbInterfaces2.pbTaxObjId.UT
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaUT1501(mDemo)
                Return New alteviaUT0802(mDemo)
            Case pbInterfaces2.pbTaxObjId.VT
                Return New alteviaVT1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.VA
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaVA1501(mDemo)
                Return New alteviaVA0801(mDemo)
            Case pbInterfaces2.pbTaxObjId.WA
                Return New alteviaWA0701(mDemo)
            Case pbInterfaces2.pbTaxObjId.WV
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaWV1501(mDemo)
                Return New alteviaWV0401(mDemo)
            Case pbInterfaces2.pbTaxObjId.WI
                If EffDate >= New Date(mCatalogYear, 8, 1) Then Return New alteviaWI1501(mDemo)
                Return New alteviaWI1401(mDemo)
            Case pbInterfaces2.pbTaxObjId.WY
                Return New alteviaWY0701(mDemo)
            Case pbInterfaces2.pbTaxObjId.NoTaxObj
                Return New alteviaNoTaxObj(mDemo)
            ' Reached by any id that passed IsValid but has no Case above, so an authorized id
            ' still throws unless it is listed here.
            Case Else
                Throw New Exception("Invalid Tax Object Id")
        End Select

    End Function

    ''' <summary>
    ''' For MO, DC and ND the test is ImpDate &lt; cutoff, so a date equal to the cutoff gets the
    ''' newer class. Examples: MO on 2015-01-04 gives MO1401 and on 2015-01-05 gives MO1501. ND on
    ''' 2015-06-09 gives ND1501 and on 2015-06-10 gives ND1502.
    ''' </summary>
    Public Overrides Function SelectByImplementationDate(ByVal ObjId As pbInterfaces2.pbTaxObjId, ByVal ImpDate As Date) As ITaxObject
        Select Case ObjId
            Case pbInterfaces2.pbTaxObjId.MO
                If ImpDate < New Date(mCatalogYear, 1, 5) Then Return New alteviaMO1401(mDemo)
                Return New alteviaMO1501(mDemo)
            Case pbInterfaces2.pbTaxObjId.DC
                If ImpDate < New Date(mCatalogYear, 1, 28) Then Return New alteviaDC1501(mDemo)
                Return New alteviaDC1502(mDemo)
            Case pbInterfaces2.pbTaxObjId.ND
                If ImpDate < New Date(mCatalogYear, 6, 10) Then Return New alteviaND1501(mDemo)
                Return New alteviaND1502(mDemo)
            Case Else
                ' The implementation date is passed on as the effectivity date, so other ids go
                ' through the IsValid gate and the August cutoffs above.
                Return SelectByEffectivityDate(ObjId, ImpDate)
        End Select

    End Function

    ''' <summary>
    ''' Returns the shared list object itself, so changes a caller makes to it are seen by every
    ''' instance and by later calls.
    ''' </summary>
    Public Shared ReadOnly Property AvailableYears As List(Of Integer)
        Get
            Return mAvailableYears
        End Get
    End Property

    ''' <summary>
    ''' Returns the same shared list that the constructors read Item(0) from, so a caller that
    ''' reorders or clears it changes the revision code later instances pick up.
    ''' </summary>
    Public Shared ReadOnly Property CatalogRevisions As List(Of pbInterfaces2.ICatalogRevision)
        Get
            Return mCatalogRevisions
        End Get
    End Property
    ''' <summary>
    ''' Filled newest first by AddRevisionNotes. It is shared by all instances and also handed to
    ''' the base class by reference.
    ''' </summary>
    Private Shared mCatalogRevisions As List(Of ICatalogRevision)
    Private Shared mAvailableYears As List(Of Integer)
    ''' <summary>
    ''' Every cutoff in both selection methods and all but one revision date are built from this
    ''' value, so changing it moves them all together.
    ''' </summary>
    Private Const mCatalogYear As Integer = 2015
End Class
