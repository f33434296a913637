''' <summary>
''' Does the tax engine's part: makes the 2015 catalog and asks it what it holds, or which calculator
''' serves a jurisdiction on a date.
''' </summary>
Module Program
    Function Main(ByVal Args As String()) As Integer
        Dim Catalog As ISelector
        ' With no arguments, the program only reports on the catalog: its year, revision,
        ' available years, and each revision entry with three dates printed as yyyy-MM-dd.
        If Args.Length = 0 Then
            Catalog = New Selector15()
            Console.WriteLine("Tax year {0}, revision {1}", Catalog.TaxYear, Catalog.Revision)
            Console.WriteLine("Available years: " & String.Join(", ", Selector15.AvailableYears))
            For Each Rev As ICatalogRevision In Catalog.Revisions
                Console.WriteLine("{0,-9} implemented {1:yyyy-MM-dd} effective {2:yyyy-MM-dd} released {3:yyyy-MM-dd}  {4}",
                                  Rev.RevisionCode, Rev.ImplementationDate, Rev.EffectiveDate, Rev.ReleaseDate, Rev.Note)
            Next
            Return 0
        End If

        Dim Id As pbTaxObjId
        Dim Day As Date
        If Args.Length > 3 OrElse Args.Length < 2 Then Return Fail("usage: example [ID DATE [demo | LICENCEPATH]]")
        ' Case is ignored, and Enum.TryParse also accepts a number. So "999" passes here as an
        ' undefined id and is left to the catalog to refuse.
        If Not [Enum].TryParse(Args(0), True, Id) Then Return Fail("unknown tax object id: " & Args(0))
        If Not Date.TryParseExact(Args(1), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, Day) Then
            Return Fail("not a yyyy-MM-dd date: " & Args(1))
        End If
        ' The third argument is compared case-sensitively, so only "demo" builds a demo catalog
        ' for the parsed id. Anything else is passed on as a licence path.
        If Args.Length = 2 Then
            Catalog = New Selector15()
        ElseIf Args(2) = "demo" Then
            Catalog = New Selector15(True, Id)
        Else
            Catalog = New Selector15(Args(2))
        End If
        Console.WriteLine("by effectivity date:    " & Selected(Function() Catalog.SelectByEffectivityDate(Id, Day)))
        Console.WriteLine("by implementation date: " & Selected(Function() Catalog.SelectByImplementationDate(Id, Day)))
        Return 0
    End Function

    ''' <summary>
    ''' Turns a refusal into its message, so both lines still print and Main returns 0. Only bad
    ''' arguments return Fail's code 2.
    ''' </summary>
    Private Function Selected(ByVal Selector As Func(Of ITaxObject)) As String
        Try
            Return Selector().GetType().Name
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Private Function Fail(ByVal Message As String) As Integer
        Console.Error.WriteLine(Message)
        Return 2
    End Function
End Module
