Imports System.IO
Imports System.Collections.Specialized
Imports System.Security.Permissions

Partial Module ReportGroups

#Region " Coversheet.vb "



    ''' <summary>
    ''' Produces a case cover page. It loads an HTML template from the embedded resource
    ''' Cvr_Template, replaces each tag constant with the matching public field, and writes the
    ''' result to temp.htm in the current working directory, returning that name. CreateReport runs
    ''' the steps in order. Fill edits the shared FullHTML buffer in place, so the template must be
    ''' loaded before any Fill call.
    ''' </summary>
    <Serializable()> Public Class CoverSheet

#Region " Constants "

        ''' <summary>
        ''' Each placeholder must appear verbatim in the template. A tag that is absent just leaves
        ''' its field out of the page.
        ''' </summary>
        Const ForLegalCounselTag As String = "F_L_C_Tag"
        Const TitleTag As String = "Title_Tag"
        Const ForensicOperatorTag As String = "F_O_Tag"
        Const ForensicProviderTag As String = "F_P_Tag"
        Const ReportGroupTag As String = "R_G_Tag"
        Const CreationDateTag As String = "C_D_Tag"
        Const ReportGroupNotesTag As String = "R_G_N_Tag"
        Const TechniquesUsedForEvidenceAcquisitionTag As String = "T_U_F_E_A_Tag"
        Const SoftwarePackagesUsedTag As String = "S_P_U_Tag"
        Const ConclusionsTag As String = "Con_Tag"
        Const PreliminariesTag As String = "Pre_Tag"

#End Region

#Region " Declarations "

        Public Title As String = "Computer Forensics Report Package"
        Public ForensicOperator As String = "None Specified."
        Public ForensicProvider As String = "None Specified."
        Public ReportGroup As String = "None Specified."
        Public CreationDate As Date = Date.Now
        Public ReportGroupNotes As String = "None Specified."
        Public TechniquesUsedForEvidenceAcquisition As Object = "None Specified."
        Public SoftwarePackagesUsed As New StringCollection
        Public ReportGroupID As String
        Public Conclusions As String = "None Specified."
        Public Preliminaries As String = "None Specified."
        Public ForLegalCounsel As String = "None Specified."
        Public SaveReport As Boolean = False
        Dim FullHTML As String = ""
        Dim SoftwarePackagesUsedStr As String = "None Specified."

#End Region

#Region " Procedures "


        ''' <summary>
        ''' Opens an li per entry but closes only the last one: entries A and B give
        ''' &lt;ul&gt;&lt;li&gt;A&lt;li&gt;B&lt;/li&gt;&lt;/ul&gt;, and an empty collection gives
        ''' &lt;ul&gt;&lt;/li&gt;&lt;/ul&gt;.
        ''' </summary>
        Private Function FormSoftwarePackageList() As String
            SoftwarePackagesUsedStr = "<ul>"
            Dim StrOutput As String
            For Each StrOutput In SoftwarePackagesUsed
                SoftwarePackagesUsedStr = SoftwarePackagesUsedStr & "<li>" & StrOutput
            Next
            SoftwarePackagesUsedStr = SoftwarePackagesUsedStr & "</li></ul>"
            Return SoftwarePackagesUsedStr
        End Function

        Public Function CreateReport() As String

            Dim FileFix As StreamWriter
            Dim FileName As String = "temp.htm"

            Dim TemplateStream As New StreamReader(Core.Util.GetResourceContentAsStream("Cvr_Template"))
            FullHTML = TemplateStream.ReadToEnd()
            TemplateStream.Close()

            ' Replacements run in sequence on one buffer, so a value that contains a tag handled
            ' later is rewritten by that later Fill. Date and Object fields become text through
            ' the implicit conversion to Fill's String parameter.
            Fill(TitleTag, Title)
            Fill(CreationDateTag, CreationDate)
            Fill(ConclusionsTag, Conclusions)
            Fill(ForensicOperatorTag, ForensicOperator)
            Fill(ForensicProviderTag, ForensicProvider)
            Fill(ForLegalCounselTag, ForLegalCounsel)
            Fill(PreliminariesTag, Preliminaries)
            Fill(ReportGroupTag, ReportGroup)
            Fill(ReportGroupNotesTag, ReportGroupNotes)
            Fill(SoftwarePackagesUsedTag, FormSoftwarePackageList)
            Fill(TechniquesUsedForEvidenceAcquisitionTag, TechniquesUsedForEvidenceAcquisition)

            ' Deleting first means every call replaces the previous cover page.
            If File.Exists(FileName) Then
                File.Delete(FileName)
            End If
            FileFix = New StreamWriter(File.Create(FileName))
            FileFix.Write(FullHTML)
            FileFix.Close()

            Return FileName

        End Function

        ''' <summary>
        ''' String.Replace substitutes every occurrence of the tag, not only the first.
        ''' </summary>
        Private Sub Fill(ByVal Tag As String, ByVal Value As String)
            FullHTML = FullHTML.Replace(Tag, Value)
        End Sub

#End Region

    End Class


#End Region

End Module
