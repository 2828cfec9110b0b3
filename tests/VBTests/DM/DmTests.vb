Imports System.IO
Imports Xunit

Namespace DM
    <CollectionDefinition("VALNEVIK DM")>
    Public Class DmCollection
        Implements ICollectionFixture(Of DmSetup)
    End Class

    <Collection("VALNEVIK DM")>
    Public Class CloudFilerDmTests
        Private ReadOnly _oDm As DmSetup

        Public Sub New(oDm As DmSetup)
            _oDm = oDm
        End Sub

        ''' <summary>
        ''' Go on client A001 reads its contact from DM and lists the documents its author's groups may
        ''' read, filed in the last 14 days and not binned, under the settings' default view.
        ''' </summary>
        <Theory>
        <InlineData("Year", "Alder,Mr Tom (A001)[2024[Tax return.txt]; 2025[Engagement letter.txt]]")>
        <InlineData("Work Type", "Alder,Mr Tom (A001)[Audit[Engagement letter.txt]; Tax Return[Tax return.txt]]")>
        Public Sub BrowsesTheClientsDocumentsByYearAndWorkType(sView As String, sTree As String)
            _oDm.Settings(sView, "jsmith", "secret")
            Assert.Equal(sTree, _oDm.Run(Of CloudFilerRun)(Function(r)
                                                                r.Open(_oDm.Root)
                                                                Return r.Browse("A001") & String.Join("|", r.Seen)
                                                            End Function))
        End Sub
    End Class
End Namespace
