Imports System.IO

''' <summary>
''' Document viwer user control
''' Contain a Web Browser inntance
''' to view different type of document
''' used to view pdf, CSV, Word, etc... file types
''' </summary>
''' <remarks></remarks>
Public Class DocViewerControl
    ''' <summary>
    ''' Class constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This creates DocWebBrowser, which OpenDocument uses, so it must run first.
        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' Currently display webpage only 
    ''' </summary>
    ''' <param name="inDocumentPath">Document path, url or local path</param>
    ''' <remarks></remarks>
    Public Sub OpenDocument(ByVal inDocumentPath As String)
        ' Any Navigate failure is rethrown as a plain Exception naming only the file. The original
        ' exception is not attached.
        Try
            'Navigate to the desired URL 
            Me.DocWebBrowser.Navigate(inDocumentPath)
        Catch ex As Exception
            'throw back an handled exeption 
            Throw New Exception("There is problem opening this document " & Path.GetFileName(inDocumentPath) & _
            ". We appologies for the inconvinient.")
        End Try

    End Sub


End Class
