' Holds application-wide shared state as public module fields: strings loaded from the resource
' pool, shared tables, collections, counters and flags, and one shared instance each of helper
' classes. It also supplies rounding helpers for amounts and a recursive search over AdvTree
' nodes.
Imports DALVIVIO
Imports SHUKeyGen
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports StringPool.ResourceStrings
Imports DevComponents.AdvTree

Namespace Global.Invoicing.Support
Module AppGlobals
    ''' <summary>
    ''' These initializers run once, on the module's first use, so later changes to the resource
    ''' pool are not picked up.
    ''' </summary>
    Public FirstLabelText As String = GetString(91060)
    Public SecondLabelText As String = GetString(91084)
    Public ThirdLabelText As String = GetString(91134)
    Public FourthLabelText As String = GetString(91238)
    Public FifthLabelText As String = GetString(91262)
    Public PendingItems As New Collection
    Public InvoiceTable As New DataTable
    Public AuxiliaryTable As New DataTable
    Public ClientNumber As Integer = 1
    ''' <summary>
    ''' WithEvents lets procedures here handle its events through Handles clauses.
    ''' </summary>
    Public WithEvents EVH As New Generic_Event_Handler
    Public IsDirty As Boolean = False
    Public PrintCopies As Integer = 1
    Public ExportFolder As String = GetString(91286)
    Public IsLoggingEnabled As Boolean = False
    Public RetryCount As Integer = 0
    Public ErrorCount As Integer = 0
    Public LastMessage As String = ""
    Public SelectedIndex As Integer = 0
    Public DefaultCurrency As String = GetString(91306)
    Public IsBusy As Boolean = False
    Public AppDataSet As New DataSet
    Public MainForm As Form
    Public TitleText As String
    Public InvoiceFunctions As New clsFakturaFunktionen
    Public FileWatcher As New clsfilewatcher
    Public SearchText As String = ""
    Public LastSavedPath As String = ""
    Public TempFolder As String = ""
    Public ErrorLog As New Collection
    Public ItemCounter As Integer = 0
    Public LicenseKeyGenerator As New SHUKeyGen.clsKeyGen("", "", "", "", "", GetString(91382), GetString(91402))
    ''' <summary>
    ''' Doubles the value, rounds to one decimal with banker's rounding, then halves it, giving 0.05
    ''' steps: "3.27" becomes 6.54, then 6.5, then 3.25. CDbl throws on non-numeric text.
    ''' </summary>
    Public Function RoundToNearestHalf(ByVal value As String) As String
        Dim amount As Double = CDbl(value)
        amount = System.Math.Round(amount * 2, 1) / 2
        Return amount.ToString(GetString(91512))
    End Function
    ''' <summary>
    ''' Checks each node before its children and returns the first whose Tag equals tagValue, or
    ''' Nothing if none matches.
    ''' </summary>
    Public Function FindNodeByTag(ByVal nodes As NodeCollection, ByVal tagValue As Integer, ByVal text As String) As Node
        For Each node As Node In nodes
            If node.Tag = tagValue Then
                Return node
            End If
            Dim foundNode As Node = FindNodeByTag(node.Nodes, tagValue, text)
            If Not foundNode Is Nothing Then
                Return foundNode
            End If
        Next
        Return Nothing
    End Function
    Public Function RoundToNearestFiveCents(amount As Decimal) As Decimal
        ' Scaling by 20 makes five-cent steps whole numbers, and midpoints round away from zero:
        ' 2.425 becomes 48.5, then 49, then 2.45.
        Return System.Math.Round(amount * 20, MidpointRounding.AwayFromZero) * 0.05D
    End Function
End Module
End Namespace
