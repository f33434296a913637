''' <summary>
''' The withholding calculators that the catalogs select. Each keeps whether it was made for a demo.
''' </summary>
Public MustInherit Class alteviaTaxObject
    Implements ITaxObject

    ''' <summary>
    ''' Set once by the constructor and never changed in this file. Subclasses can see it, but none
    ''' of them reads it or overrides anything. As a result, the calculators here differ from one
    ''' another only by their type.
    ''' </summary>
    Protected mDemo As Boolean

    ''' <summary>
    ''' This is the only constructor, so the class has no parameterless one. Each subclass must
    ''' therefore declare its own constructor and call MyBase.New(Demo) as its first statement, or
    ''' it does not compile.
    ''' </summary>
    Sub New(ByVal Demo As Boolean)
        mDemo = Demo
    End Sub
End Class

''' <summary>
''' Like every class below, this adds nothing to the base except a forwarding constructor.
''' ITaxObject has no members, so callers tell calculators apart by type: the example program and
''' the tests compare GetType().Name. Renaming a class changes what they print and what the tests
''' expect.
''' </summary>
Public Class alteviaAK1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        ' Passes the demo flag through unchanged. The same call in each class below keeps one flag
        ' per instance in mDemo.
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' The tests expect a demo catalog for the AL id to select this class by effectivity date on
''' 2015-07-31. That is the last day before alteviaAL1501 takes over.
''' </summary>
Public Class alteviaAL1301
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' Selected for the AL id by effectivity date from 2015-08-01. A demo catalog for AL also returns
''' it by implementation date on that day, while the catalog built without arguments refuses AL with
''' "Not Authorized".
''' </summary>
Public Class alteviaAL1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaAR1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaAR1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaAZ1101
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaAZ1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaCA1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaCO1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaCO1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaCT1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaCT1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' For the DC id, selection by implementation date returns this class on 2015-01-27 and
''' alteviaDC1502 on 2015-01-28. So 2015-01-28 is the first day of the newer class.
''' </summary>
Public Class alteviaDC1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' Reached by implementation date from 2015-01-28 even on the catalog that refuses CA and AL. So a
''' maintainer moving that switch day must update the test that pins it.
''' </summary>
Public Class alteviaDC1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaDE1401
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaFL0701
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' One of two classes that both catalogs without a demo flag still return, even though they refuse
''' CA. The tests select it for the Fed id by effectivity date on 2015-03-01.
''' </summary>
Public Class alteviaFed1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaGA1301
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaGA1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaHI1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaHI1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaIA1301
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' The oldest of the three ID classes. A demo catalog for ID returns it for the effective dates
''' 2014-12-31 and 2015-07-31, so it still serves well into 2015.
''' </summary>
Public Class alteviaID1401
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' Expected for an effective date of 2015-08-05, between its neighbours. Later dates such as
''' 2015-08-10 or 2016-01-01 give alteviaID1502 instead, so this class covers only a few days in
''' August.
''' </summary>
Public Class alteviaID1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' The last ID class in the tests. Every later effective date they try, up to 2016-01-01, lands
''' here rather than falling back to an older class.
''' </summary>
Public Class alteviaID1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaIL1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaIN1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaIN1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaKS1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaKS1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaKY1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaKY1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaLA0901
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaLA1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMA1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMD1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaME1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMI1401
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMI1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMN1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' For the MO id, selection by implementation date returns this class on 2015-01-04 and
''' alteviaMO1501 on 2015-01-05. Both come from the catalog built without arguments, which refuses
''' AL.
''' </summary>
Public Class alteviaMO1401
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' Takes over for the MO id by implementation date on 2015-01-05, one day after alteviaMO1401's
''' last day.
''' </summary>
Public Class alteviaMO1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMO1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMS0301
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMS1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMT0501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaMT1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNC1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNC1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' For the ND id by implementation date, the tests expect this class on 2015-06-09 and
''' alteviaND1502 from 2015-06-10.
''' </summary>
Public Class alteviaND1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' Reached for the ND id by implementation date from 2015-06-10 on the catalog built without
''' arguments.
''' </summary>
Public Class alteviaND1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaND1503
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNE1301
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNE1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNH0701
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNJ1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNJ1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNM1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNV0701
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNY1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaNY1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' Returned for the NoTaxObj id on 2015-03-01 by both catalogs that refuse CA, alongside
''' alteviaFed1501.
''' </summary>
Public Class alteviaNoTaxObj
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaOH1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaOH1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaOK1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaOK1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaOR1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaOR1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' A demo catalog for PA still returns this class for an effective date of 2015-06-30.
''' </summary>
Public Class alteviaPA1401
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' Expected for the PA id on 2015-07-15, after alteviaPA1401's last tested day and before
''' alteviaPA1502.
''' </summary>
Public Class alteviaPA1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

''' <summary>
''' Selected for the PA id by effectivity date on 2015-08-01, the latest PA date the tests try.
''' </summary>
Public Class alteviaPA1502
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaPR1401
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaPR1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaRI1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaSC0301
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaSC1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaSD0701
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaTN0701
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaTX0701
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaUT0802
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaUT1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaVA0801
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaVA1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaVT1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaWA0701
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaWI1401
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaWI1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaWV0401
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaWV1501
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class

Public Class alteviaWY0701
    Inherits alteviaTaxObject
    Sub New(ByVal Demo As Boolean)
        MyBase.New(Demo)
    End Sub
End Class
