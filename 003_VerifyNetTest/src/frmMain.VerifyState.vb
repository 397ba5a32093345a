Option Compare Text

Imports System.Data.OleDb
Imports DevExpress.XtraEditors

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer, and managed components must not be
        ' touched then.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the form still releases its own handle.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' Long counts pass 2,147,483,647, where an Integer would overflow.
    ''' </summary>
    Dim m_ntotal As Long = 0
    Dim m_nsent As Long = 0
    Dim m_nsuccess As Long = 0
    Dim m_nfailure As Long = 0
    ''' <summary>
    ''' VB array bounds are upper bounds, so this holds 28 rows by 2 columns, 56 strings in all.
    ''' </summary>
    Dim m_arCharset(27, 1) As String

    Dim m_arAttachment As New ArrayList

    Dim m_bcancel As Boolean = False

    ''' <summary>
    ''' These lists are created with the form, so they start empty rather than Nothing and can be
    ''' added to without a null check.
    ''' </summary>
    Public VerifyList As New List(Of EmailRecord)

    Public AutoSaveValidList As New List(Of Integer)
    Public AutoSaveInvalidList As New List(Of Integer)
    ''' <summary>
    ''' Option Compare Text at the top of this file makes its = and Like string comparisons
    ''' case-insensitive, but other files of this partial class may use their own Option Compare
    ''' setting.
    ''' </summary>
    Public RemoveWordList As New List(Of String)
    Public RemoveDomainList As New List(Of String)

    ''' <summary>
    ''' The non-generic Queue stores Object, so items must be cast when dequeued, and it is not
    ''' synchronized, so every thread that touches it needs the same lock.
    ''' </summary>
    Public EmailQueue As New Queue

End Class
