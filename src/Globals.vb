' Holds the program's shared state as module-level variables: the application-type and tax-point
' enums, product and version strings, user, client and invoice numbers, directory paths, shared
' DataTables and collections, and single instances of helper classes created with the module. It
' also offers two rounding helpers that round to 0.05 and a recursive search for tree nodes by
' their Tag.
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports SHUKeyGen
Imports System.IO.Compression
Imports System.Reflection
Imports DevComponents.AdvTree
Imports System.Data.OleDb

Module Globals
    Public sec As MySecurity
    Public Enum ApplicationTypes
        DH = 1
        Zahnarzt = 2
        Projektabrechnung = 3
    End Enum
    Public Applicationtype As ApplicationTypes
    Public Enum Taxpunkttyp
        Privat = 1
        Suva = 2
        Minmal = 3
        Maximal = 4
        Dentotar = 5

    End Enum
    Public UseSecurityObjects As Boolean = False
    Public Seriennummer As String = "1.001.2018"
    Public Productname As String = "Dental Practice Manager"
    Public Lizenzgeber As String = "Muster Consulting AG, 8000 Beispielstadt"
    Public Version As String = "1.3.0.1214"
    Public Versionastaum As String = "29.12.2020"
    Public RGCollection As New Collection
    Public Spaltendaten As _
    New DataTable
    Public SQLStatements As _
    New DataTable
    Public ActUser As Integer = 1
    Public WithEvents EVH As _
    New Generic_Event_Handler
    Public OnLoad As Boolean = False
    Public Mandant As Integer = 1
    Public Auswertungsverzeicnis As String = "\Default"
    ''' <summary>
    ''' The string is converted to Double implicitly, so non-numeric input throws. Doubling,
    ''' rounding to one decimal and halving gives the nearest 0.05: 12.34 becomes 24.68, then 24.7,
    ''' then 12.35, shown as "12.35". Math.Round without a MidpointRounding argument rounds ties to
    ''' even, unlike SwissCommercialRound.
    ''' </summary>
    Public Function Round5(inp As String) As String
        Dim x As Double = inp
        x = System.Math.Round(x * 2, 1) / 2
        Return x.ToString("#,##0.00")
    End Function
    Public LogedIn As Boolean = False
    Public FakturaNr As Integer = 0
    Public HauptfakturaNr As Integer = 0
    Public DefaultPrinter As String = ""
    Public Funktionsstufe As Integer = 0
    Public encryptkey As String = "<ENCRYPTION_KEY>"
    Public encrypted As Boolean = False
    Public SecurityDaten As _
     New DataSet

    Public Mainweindow As Form
    Public Databasename As String
    Public Rg_Funktionen As New clsFakturaFunktionen() ' Functionen Modul für Rechnungen
    Public Filemanagement As New clsfilewatcher()

    Public PreViewDir As String = ""
    Public SaveDir As String = ""
    Public DokumentDir As String = ""

    ''' <summary>
    ''' Depth-first search that checks each node before its children and returns the first node
    ''' whose Tag equals SearchVal, or Nothing for an empty collection or no match. SearchString is
    ''' passed down but never compared.
    ''' </summary>
    Public Function FindNode(ByVal _nodeCollection As NodeCollection, ByVal SearchVal As Integer, ByVal SearchString As String) As Node
        For Each _node As Node In _nodeCollection
            ' Abgleich: Tag mit übergebenem Suchwert
            If _node.Tag = SearchVal Then
                Return _node
            End If

            ' Rekursion: verschachtelte Nodes auf Treffer durchsuchen  
            Dim foundNode As Node = FindNode(_node.Nodes, SearchVal, SearchString)
            If Not foundNode Is Nothing Then
                Return foundNode
            End If
        Next

        ' Kein Treffer gefunden  
        Return Nothing
    End Function
    Public pdfCollection As New Collection


    Public InAbschluss As Integer = 0
    Public License As New clsKeyGen("", "", "", "", "", ":DPMKEY:", "Muster Consulting AG, 8000 Beispielstadt")

    Public Recall_Bei_Abschluss As Boolean = True
    Public MailClient As String = ""
    Public IgnorePrint As Boolean = False
    Public Hide_Gueltig_bis As Boolean = False
    ''' <summary>
    ''' Decimal keeps ties exact, and ties round away from zero: 12.325 times 20 is 246.5, which
    ''' rounds to 247, and 247 times 0.05 is 12.35.
    ''' </summary>
    Public Function SwissCommercialRound(ByVal input As Decimal) As Decimal
        'Swiss round to nearest 5-cent rounding.
        Return Decimal.Multiply(Math.Round(Decimal.Multiply(input, 20), MidpointRounding.AwayFromZero), 0.05D)

    End Function
    Public MenuString As String = ""
    Public Recall_nach_Abschluss As Boolean = False
    Public Set_ToolTips As Boolean = False
End Module
