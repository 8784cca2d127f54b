Imports algebra2Solved06

''' <summary>
''' The input conversion of a problem page (clsFprint, as frmPaper.FixInput and StepResults use it):
''' brackets that only group a fraction part, an exponent or a root go; the checker's messages
''' collect in Explanation; step text is spaced for word-wrapping.
''' </summary>
Public Class FprintInputTests

    <Theory>
    <InlineData("<F>(x+1)/(y+2)<f>", "<F>x+1/y+2<f>")>
    <InlineData("<F>[a+b]/c<f>", "<F>a+b/c<f>")>
    <InlineData("<F>(x+1)(x-1)/2<f>", "<F>(x+1)(x-1)/2<f>")>
    <InlineData("x<E>(m)+(n)<e>", "x<E>(m)+(n)<e>")>
    <InlineData("<R>(x+3)<r>+(2)", "<R>x+3<r>+(2)")>
    Public Sub BracketsThatOnlyGroupAPartGo(typed As String, drawn As String)
        Dim fp As New clsFprint
        Assert.Equal(drawn, fp.ETagRemoveOutsideParenBrack(fp.RTagRemoveOutsideParenBrack(fp.FTagRemoveOutsideParenBrack(typed))))
    End Sub

    <Fact>
    Public Sub CheckerMessagesAreLinesOfTheExplanation()
        Dim fp As New clsFprint With {.AllowedBegin = "", .AllowedPhrases = "", .Explanation = "",
            .AllowedKeyString = "1234567890abcdefghijklmnopqrstuvwxyz()[]./*+-^~,`|{<>=?:&_%!'$"}
        fp.CheckFinalString("x._(x")
        Assert.Equal(" - Please enter a number after the decimal point <VBCRLF>  - The <C>(<c> needs a closing <C>)<c>", fp.Explanation)
    End Sub

    <Theory>
    <InlineData("x<E>2+1<e>+3x-5=0", "x<E>2+1<e> +3x -5 = 0")>
    <InlineData("x=-3, x=5", "x = -3,  x = 5")>
    Public Sub StepTextBreaksBetweenTerms(stepText As String, spaced As String)
        Assert.Equal(spaced, New clsFprint().ProblemSpacer(stepText))
    End Sub

    ''' <summary>
    ''' Typed text gets its tags as the solver's words do (Problem.changeOnce).
    ''' </summary>
    <Theory>
    <InlineData("|x|(x+1)=2", "|x|(x+1)=2")>
    <InlineData("(x+1)|x|=2", "(x+1)|x|=2")>
    <InlineData("(x+1)x=2", "(x+1)*x=2")>
    <InlineData("x<2;1/3", "x<<J>2,<F>1/3<f><j>")>
    <InlineData("3!+[1+2]=9", "3!+[1+2]=9")>
    <InlineData("B[B[1],2]+B[3]", "<Z>SET,<Z>SET,1<z>,2<z>+<Z>SET,3<z>")>
    <InlineData("~2^3:x", "<R><I>2<E>3<e><i>x<r>")>
    <InlineData("fog(x)=hof", "<O>fogmode,fog<o>(x)=<O>fogmode,hof<o>")>
    Public Sub TypedTextGetsItsTags(typed As String, tagged As String)
        Dim fp As New clsFprint With {.AllowedBegin = "", .AllowedPhrases = "", .Explanation = "",
            .AllowedKeyString = "1234567890abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ()[]./*+-^~,`|{<>=?:&_%!;"}
        Dim s As String = fp.InsertCTags(fp.InsertMTags(fp.InsertETags(fp.InsertRTags(fp.InsertJTags(fp.InsertFTags(fp.InsertQMarks(fp.InsertAbs(typed)), True, True)), True), True)))
        Assert.Equal(tagged, fp.AbsCleanup(fp.InsertNTags(fp.InsertSTags(fp.InsertOTags(s, True)))))
    End Sub

    <Fact>
    Public Sub DrawingTagsKeepTheirSpaces()
        Assert.Equal("<Z>DRAW[SPACE]a[SPACE]b<z> c", New clsFprint().InTagSpaceReplace("<Z>DRAW a b<z> c"))
    End Sub

    ' Text drawn after a figure or a fraction goes on where it goes after the same layout written
    ' another way: a triangle given one angle is drawn whole, an element entry ends past its widest
    ' label, and a letter e is not taken for an exponent tag.
    <Theory>
    <InlineData("<G>triangle,60<g>x", "<G>triangle,60,<g>x")>
    <InlineData("<Z>ELEMENT,1,H,Hydrogen<z>x", "<Z>ELEMENT,1,H<z>x")>
    <InlineData("<F>e<E><F>1/2<f><e>/100<f>", "<F>x<E><F>1/2<f><e>/100<f>")>
    Public Sub DrawnTextGoesOnAfterTheLayout(drawn As String, sameLayout As String)
        Dim ends As New List(Of Drawing.Point)
        For Each text As String In {sameLayout, drawn}
            Using page As New Drawing.Bitmap(1000, 800), g As Drawing.Graphics = Drawing.Graphics.FromImage(page)
                Dim fp As New clsFprint With {.X = 20, .Y = 300}
                ends.Add(fp.fPrint(text, g))
            End Using
        Next
        Assert.Equal(ends(0), ends(1))
    End Sub

End Class
