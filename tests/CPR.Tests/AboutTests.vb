Imports Xunit

Public Class AboutTests

    <Fact>
    Public Sub AboutShowsTitleAndAssemblyVersionAndCloses()
        Ui.Run(Sub()
                   Dim shown As String() = Nothing
                   ' The labels are read inside the answer while the About form is open. OK then
                   ' closes the form so the click returns.
                   Assert.True(Ui.Answer(Sub() Ui.Main.ToolStripMenuItem2.PerformClick(),
                                         Sub(f)
                                             Dim about = CType(f, About_CPR_V8)
                                             shown = {about.LblTitle.Text, about.LblVersion.Text}
                                             about.OK_Button.PerformClick()
                                         End Sub))
                   ' 8, 6 and 3 are the assembly's Major, Minor and Build as the Load handler
                   ' formats them. A new assembly version must change both this line and the title
                   ' check.
                   Assert.Equal({Ui.Strings("Program_Title"), String.Format(Ui.Strings("About_CPR_V8.Version"), 8, 6, 3)}, shown)
                   Assert.Equal("CPR V8  8.6.3", Ui.Main.Text)
               End Sub)
    End Sub

End Class
