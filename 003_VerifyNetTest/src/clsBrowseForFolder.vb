' Wraps the Windows Forms folder browser dialog behind write-only settings and a read-only result.
' Callers set Description and StartLocation, whose setters normalise input and translate this
' class's own enums into the folder editor's enums kept in fields. ShowDialog then copies those
' fields onto one shared dialog instance, shows it modally, and keeps its SelectedPath for
' Filename. The fields are read only inside ShowDialog, so settings must be assigned before
' calling it; unset ones keep their default field values.
Option Compare Text
Option Explicit On 
Option Strict On

#Region " Browse for Folder Class "

Imports System.IO

''' <summary>
''' Inheriting from FolderNameEditor makes its protected nested enums FolderBrowserStyles and
''' FolderBrowserFolder reachable for the fields and setters below.
''' </summary>
Public Class clsBrowseForFolder
    Inherits System.Windows.Forms.Design.FolderNameEditor
    Private mStyle As System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles
    Private mStartLocation As System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder
    Private mDescription As String
    Private mFilename As String
    ' Mono leaves FolderNameEditor.FolderBrowser.ShowDialog unimplemented: the folder dialog browses instead.
    Private dlgFolder As New System.Windows.Forms.FolderBrowserDialog

    Public Sub ShowDialog()
        With dlgFolder
            .Description = mDescription
            ' The start folders are the shell's folder ids, as SpecialFolder's are; the dialog has no style.
            .RootFolder = CType(mStartLocation, Environment.SpecialFolder)
            ' ShowDialog blocks until the user closes the dialog, so the path read next comes from
            ' that session.
            .ShowDialog()
            mFilename = .SelectedPath
        End With
    End Sub

    ''' <summary>
    ''' Returns mFilename through assignment to the property name, which gives Nothing until
    ''' ShowDialog has run.
    ''' </summary>
    Public ReadOnly Property Filename() As String
        Get
            Filename = mFilename
        End Get
    End Property

    Public WriteOnly Property Style() As eStyle
        Set(ByVal Value As eStyle)
            ' Maps each eStyle member to the FolderBrowserStyles member of the same name; an
            ' integer outside eStyle, which the enum type accepts, falls back to
            ' BrowseForEverything.
            Select Case Value
                Case eStyle.BrowseForComputer : mStyle = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles.BrowseForComputer
                Case eStyle.BrowseForEverything : mStyle = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles.BrowseForEverything
                Case eStyle.BrowseForPrinter : mStyle = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles.BrowseForPrinter
                Case eStyle.RestrictToDomain : mStyle = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles.RestrictToDomain
                Case eStyle.RestrictToFilesystem : mStyle = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles.RestrictToFilesystem
                Case eStyle.RestrictToSubfolders : mStyle = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles.RestrictToSubfolders
                Case eStyle.ShowTextBox : mStyle = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles.ShowTextBox
                Case Else : mStyle = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserStyles.BrowseForEverything
            End Select
        End Set
    End Property

    Public WriteOnly Property StartLocation() As eStartLocation
        Set(ByVal Value As eStartLocation)

            ' The mapping goes case by case because eStartLocation values are positions:
            ' MyDocuments is 3 here, which differs from FolderBrowserFolder.MyDocuments, so a
            ' direct cast would open another folder. Unknown values fall back to Desktop.
            Select Case Value
                Case eStartLocation.Desktop : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.Desktop
                Case eStartLocation.Favorites : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.Favorites
                Case eStartLocation.MyComputer : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.MyComputer
                Case eStartLocation.MyDocuments : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.MyDocuments
                Case eStartLocation.MyPictures : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.MyPictures
                Case eStartLocation.NetAndDialUpConnections : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.NetAndDialUpConnections
                Case eStartLocation.NetworkNeighborhood : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.NetworkNeighborhood
                Case eStartLocation.Printers : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.Printers
                Case eStartLocation.Recent : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.Recent
                Case eStartLocation.SendTo : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.SendTo
                Case eStartLocation.StartMenu : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.StartMenu
                Case eStartLocation.Templates : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.Templates
                Case Else : mStartLocation = System.Windows.Forms.Design.FolderNameEditor.FolderBrowserFolder.Desktop
            End Select

        End Set
    End Property

    Public WriteOnly Property Description() As String
        Set(ByVal Value As String)
            ' With a String operand, = Nothing is true for both Nothing and an empty string, so
            ' either one yields the default caption.
            If (Value = Nothing) Then
                mDescription = "Select Directory"
            Else
                mDescription = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Members take the implicit values 0 to 11 in declaration order; the StartLocation setter
    ''' matches by name, so reordering them does not change which folder opens.
    ''' </summary>
    Public Enum eStartLocation
        Desktop
        Favorites
        MyComputer
        MyDocuments
        MyPictures
        NetAndDialUpConnections
        NetworkNeighborhood
        Printers
        Recent
        SendTo
        StartMenu
        Templates
    End Enum


    ''' <summary>
    ''' Values run 0 to 6 by position; each selects a single style, which the Style setter
    ''' translates by name.
    ''' </summary>
    Public Enum eStyle
        BrowseForComputer
        BrowseForEverything
        BrowseForPrinter
        RestrictToDomain
        RestrictToFilesystem
        RestrictToSubfolders
        ShowTextBox
    End Enum

End Class

#End Region
