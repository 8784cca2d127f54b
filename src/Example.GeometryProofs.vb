' Builds question strings for a set of algebra and geometry exercises, each a parameterless
' private function of the partial Example class that returns one String. The algebra functions
' draw on shared generators such as polyRoots, factGCF and createPolyNew, and listLCD sets shared
' generator fields before calling them. The geometry functions set drawType to True and return a
' fixed diagram string: first a run of segment records, each ended by <<SEP>>. Then come the
' givens, joined by colons, then <<SEP>> and the statement to prove. In the variants that ask for
' a value rather than a proof, one given holds an expression in x and nothing follows the last
' <<SEP>>. Several geometry functions pick one of two or three fixed variants with getRand.
Option Strict Off
Option Explicit On
Imports VB = LybraVb.Common
Imports ST = LybraVb.Strings0
Imports LybraVb
Imports System.Drawing.Color
Partial Public Class Example


    ''' <summary>
    ''' Returns the polynomial from polyRoots(True) written as a function definition.
    ''' </summary>
    Private Function factorTheorem() As String
        Dim s As String
        s = polyRoots(True)
        ' The function argument is whatever variable getVar(0) reports for the generated text, so
        ' if it returns t the result reads f(t)= followed by the polynomial.
        s = "f(" & New ExprStr(s).getVar(0) & ")=" & s

        Return s
    End Function
    ''' <summary>
    ''' Turns the factGCF output into a comma-separated list; the body is the same as listGCF, so a
    ''' change to one usually belongs in both.
    ''' </summary>
    Private Function listLCM() As String
        Dim s As String
        s = factGCF()
        ' A leading plus is trimmed so the list does not open with an empty item, and each
        ' remaining + or - becomes a comma; signs are dropped, so 4x+6 and +4x-6 both become 4x,6.
        s = s.TrimStart("+").Replace("+", ",").Replace("-", ",")
        Return s
    End Function
    ''' <summary>
    ''' Same list conversion as listLCM, applied to a fresh factGCF result.
    ''' </summary>
    Private Function listGCF() As String
        Dim s As String
        s = factGCF()
        ' Same rule as listLCM: +12x-8 becomes 12x,8.
        s = s.TrimStart("+").Replace("+", ",").Replace("-", ",")
        Return s
    End Function
    ''' <summary>
    ''' Configures the shared polynomial generator for a one-variable linear polynomial, builds it,
    ''' and lists the absolute value of each of its expressions, separated by commas.
    ''' </summary>
    Private Function listLCD() As String
        Dim ces As ComplexExprStr
        ' defaults() runs before the assignments below, and initVars and createPolyNew run after
        ' them, so moving any of these lines changes which settings the generator sees.
        defaults()
        _numberOfVars = 1
        _maxPower = 1
        ' The coefficient ceiling grows with the difficulty field, e.g. 15 when _complexity is 3;
        ' _fracProb of 0 is set next to it.
        _maxCoef = 5 * _complexity
        _fracProb = 0
        ' The createAllowed arguments are used as they stand; these calls must stay ahead of
        ' initVars and createPolyNew.
        createAllowed(17, 1, 3)
        createAllowed(18, 1, 3)
        createAllowed(19, 1, 1)
        createAllowed(20, 1, 1)

        ' The term count range follows the complexity level: level 1 gives exactly 2 terms, level
        ' 2 gives 2 to 3, and any other level gives 3 to 4.
        If complexity = 1 Then
            _minTerms = 2
            _maxTerms = 2
        ElseIf complexity = 2 Then
            _minTerms = 2
            _maxTerms = 3
        Else
            _minTerms = 3
            _maxTerms = 4
        End If


        initVars(False)
        ' The generated polynomial text is wrapped in ComplexPolyStr so that its separate
        ' expressions can be walked with getExprAll.
        Dim p As ComplexPolyStr = New ComplexPolyStr(createPolyNew(False))
        Dim s As String
        For Each ces In p.getExprAll
            ' Each expression's abs is appended with a trailing comma, and the final comma is
            ' removed after the loop.
            s &= ces.abs & ","
        Next
        s = s.TrimEnd(",")
        Return s
    End Function
    ''' <summary>
    ''' Builds a rational function as text: one to three linear factors over one to three linear
    ''' factors, prefixed with f(x)=.
    ''' </summary>
    Private Function asymptotes() As String
        Dim numDen, denNum, s As String
        Dim i, numPower, denPower As Integer
        ' The two factor counts are drawn independently, so the numerator may have more factors
        ' than the denominator, fewer, or the same number.
        numPower = getRand(1, 3)
        denPower = getRand(1, 3)
        For i = 1 To numPower
            ' With Option Strict Off, the random number is stored as text; a coefficient of 1 is
            ' blanked so the factor reads x rather than 1x.
            numDen = getRand(1, 2)
            If numDen = "1" Then numDen = ""
            ' Each factor has the form (ax±c), with the sign from getPM and c drawn from 1 to 3 ×
            ' complexity; with two numerator factors and one denominator factor the result looks
            ' like f(x)=(2x+3)(x-1)/(x+4).
            s &= "(" & numDen & "x" & getPM() & getRand(1, complexity * 3) & ")"
        Next
        ' A single slash separates the numerator factors from the denominator factors; neither
        ' group gets its own outer parentheses.
        s &= "/"
        For i = 1 To denPower
            ' Same coefficient rule as the numerator loop.
            denNum = getRand(1, 2)
            If denNum = "1" Then denNum = ""
            s &= "(" & denNum & "x" & getPM() & getRand(1, complexity * 3) & ")"
        Next
        s = "f(x)=" & s
        Return s
    End Function
    ''' <summary>
    ''' Returns a speed in rpm for conversion.
    ''' </summary>
    Private Function rpmToRad() As String
        Dim s As String
        ' The one-argument getRand bound scales with complexity, e.g. getRand(200) when complexity
        ' is 2, and the unit text is appended directly with no space.
        s = getRand(100 * complexity) & "rpm"
        Return s
    End Function
    ''' <summary>
    ''' Fixed diagram: AB and CD cross at E, and FG passes through E. The givens are two angle
    ''' measures, and the statement to prove is that AB is perpendicular to CD.
    ''' </summary>
    Private Function provePerpendicular() As String
        drawType = True 'This allows the drawing tool to be accessible during the question
        Dim s As String
        ' Each segment record has two comma-paired numbers joined by a colon, then ;;;-separated
        ' fields: the endpoint labels, a parent segment name, a flag, the shape kind Line and
        ' further fields. Pieces split at an intersection, such as A:E and E:B, name their whole
        ' segment AB as parent and carry True; whole segments leave the parent empty and carry
        ' False.
        s = "155,102:435,102;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>282,44:282,192;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>155,102:282,102;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>282,102:435,102;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>282,44:282,102;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>282,102:282,192;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>189,151:373,55;;;F:G;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>189,151:282,102;;;F:E;;;FG;;;True;;;Line;;;;;;0;;;:<<SEP>>282,102:373,55;;;E:G;;;FG;;;True;;;Line;;;;;;0;;;:<<SEP>>"
        ' The givens are comma-separated clauses of the form kind, name, relation, second kind or
        ' value, unit, joined by colons; the text after <<SEP>> is the statement to prove.
        s = s & "Angle,AEF,has a measure of,40,Degrees:Angle,CEG,has a measure of,50,Degrees<<SEP>>Segment,AB,is perpendicular to,Segment,CD"
        Return s
    End Function
    ''' <summary>
    ''' Two lines AB and CD are cut by transversal EF at G and H. Variant 1 asks for a proof that AB
    ''' is parallel to CD; variant 2 asks for the value of angle BGE as x.
    ''' </summary>
    Private Function proveParallel() As String
        drawType = True ' This allows the drawing tool to be present during the question
        Dim i As Integer
        ' A value of 1 picks the proof variant, and anything else falls through to the solve
        ' variant.
        i = getRand(1, 2)
        Dim s As String
        If i = 1 Then
            s = "133,101:376,74;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>138,174:394,142;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>217,61:316,192;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>133,101:238,89;;;A:G;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>238,89:376,74;;;G:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>217,61:238,89;;;E:G;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>238,89:316,192;;;G:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>138,174:288,155;;;C:H;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>288,155:394,142;;;H:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>217,61:288,155;;;E:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>288,155:316,192;;;H:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>238,89:288,155;;;G:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>Angle,DHF,has a measure of,60,Degrees:Angle,AGH,has a measure of,120,Degrees<<SEP>>Segment,AB,is parallel to,Segment,CD"
        Else
            ' The diagram records match variant 1 exactly. Only the tail differs: a third given
            ' measures BGE as x, and the string ends with <<SEP>> and no statement to prove.
            s = "133,101:376,74;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>138,174:394,142;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>217,61:316,192;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>133,101:238,89;;;A:G;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>238,89:376,74;;;G:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>217,61:238,89;;;E:G;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>238,89:316,192;;;G:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>138,174:288,155;;;C:H;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>288,155:394,142;;;H:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>217,61:288,155;;;E:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>288,155:316,192;;;H:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>238,89:288,155;;;G:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>Angle,DHF,has a measure of,60,Degrees:Angle,AGH,has a measure of,120,Degrees:Angle,BGE,has a measure of,x,Degrees<<SEP>>"
        End If

        Return s
    End Function
    ''' <summary>
    ''' Three fixed variants about alternate interior angles, chosen by getRand(1, 3).
    ''' </summary>
    Private Function altIntAngles() As String
        drawType = True ' This allows the drawing tool to be present during the question
        Dim i As Integer
        Dim s As String
        i = getRand(1, 3)
        If i = 1 Then
            ' Variant 1 adds a second transversal IJ that meets AB at K and CD at L, so this
            ' diagram has more records than the other two variants.
            s = "131,71:375,70;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>133,152:387,151;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>229,31:278,197;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>131,71:241,71;;;A:G;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>241,71:375,70;;;G:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>229,31:241,71;;;E:G;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>241,71:278,197;;;G:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>133,152:265,151;;;C:H;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>265,151:387,151;;;H:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>229,31:265,151;;;E:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>265,151:278,197;;;H:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>241,71:265,151;;;G:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>296,20:347,198;;;I:J;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>131,71:310,70;;;A:K;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>310,70:375,70;;;K:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>296,20:310,70;;;I:K;;;IJ;;;True;;;Line;;;;;;0;;;:<<SEP>>310,70:347,198;;;K:J;;;IJ;;;True;;;Line;;;;;;0;;;:<<SEP>>133,152:334,151;;;C:L;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>334,151:387,151;;;L:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>296,20:334,151;;;I:L;;;IJ;;;True;;;Line;;;;;;0;;;:<<SEP>>334,151:347,198;;;L:J;;;IJ;;;True;;;Line;;;;;;0;;;:<<SEP>>"
            ' The pieces GK, HL and KL are appended as extra split segments before the givens; two
            ' pairs of parallel lines lead to proving angle AGH congruent to angle HLJ.
            s = s & "241,71:310,70;;;G:K;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>265,151:334,151;;;H:L;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>310,70:334,151;;;K:L;;;IJ;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,AB,is parallel to,Segment,CD:Segment,EF,is parallel to,Segment,IJ<<SEP>>Angle,AGH,is congruent to,Angle,HLJ"
        ElseIf i = 2 Then
            ' Variant 2 has one transversal EF through G and H, and asks for a proof that angle
            ' AGH is congruent to angle EHD.
            s = "136,74:416,84;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>135,145:417,155;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>289,40:246,184;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>136,74:277,79;;;A:G;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:416,84;;;G:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:277,79;;;E:G;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:246,184;;;G:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>135,145:256,149;;;C:H;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:417,155;;;H:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:256,149;;;E:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:246,184;;;H:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:256,149;;;G:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,AB,is parallel to,Segment,CD<<SEP>>Angle,AGH,is congruent to,Angle,EHD"
        Else
            ' Variant 3 uses the same diagram as variant 2; the givens appended below turn it into
            ' a solve-for-x question.
            s = "136,74:416,84;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>135,145:417,155;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>289,40:246,184;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>136,74:277,79;;;A:G;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:416,84;;;G:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:277,79;;;E:G;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:246,184;;;G:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>135,145:256,149;;;C:H;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:417,155;;;H:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:256,149;;;E:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:246,184;;;H:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:256,149;;;G:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>"
            ' The angle measures 80 and x+20 are given, and the string ends with an empty
            ' statement to prove.
            s = s & "Segment,AB,is parallel to,Segment,CD:Angle,AGH,has a measure of,80,Degrees:Angle,DHE,has a measure of,x+20,Degrees<<SEP>>"
        End If
        Return s
    End Function
    ''' <summary>
    ''' Alternate exterior angles on the same two-lines-and-transversal diagram as altIntAngles
    ''' variants 2 and 3.
    ''' </summary>
    Private Function altExtAngles() As String
        Dim i As Integer
        Dim s As String = ""
        drawType = True ' This allows the drawing tool to be present during the question
        i = getRand(1, 2)
        If i = 1 Then
            ' The diagram part is identical in both branches; only the givens and the statement to
            ' prove differ.
            s = "136,74:416,84;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>135,145:417,155;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>289,40:246,184;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>136,74:277,79;;;A:G;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:416,84;;;G:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:277,79;;;E:G;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:246,184;;;G:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>135,145:256,149;;;C:H;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:417,155;;;H:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:256,149;;;E:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:246,184;;;H:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:256,149;;;G:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>"
            ' The proof variant states that AB is parallel to CD and asks for a proof that angle
            ' AGE is congruent to angle FHD.
            s &= "Segment,AB,is parallel to,Segment,CD<<SEP>>Angle,AGE,is congruent to,Angle,FHD"
        Else
            ' The solve variant gives AGE as x+50; the givens clause continues across the next
            ' line, because this literal ends with a colon.
            s = "136,74:416,84;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>135,145:417,155;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>289,40:246,184;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>136,74:277,79;;;A:G;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:416,84;;;G:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:277,79;;;E:G;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:246,184;;;G:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>135,145:256,149;;;C:H;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:417,155;;;H:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:256,149;;;E:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:246,184;;;H:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:256,149;;;G:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,AB,is parallel to,Segment,CD:Angle,AGE,has a measure of,x+50,Degrees:"
            ' Completes the givens with FHD as 2x and closes with an empty statement to prove.
            s &= "Angle,FHD,has a measure of,2x,Degrees<<SEP>>"

        End If
        Return s
    End Function
    ''' <summary>
    ''' Corresponding angles on the same diagram, either as a proof or as a solve-for-x question.
    ''' </summary>
    Private Function corrAngles() As String
        Dim i As Integer
        Dim s As String = ""
        drawType = True ' This allows the drawing tool to be present during the question
        i = getRand(1, 2)
        If i = 1 Then
            s = "136,74:416,84;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>135,145:417,155;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>289,40:246,184;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>136,74:277,79;;;A:G;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:416,84;;;G:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:277,79;;;E:G;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:246,184;;;G:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>135,145:256,149;;;C:H;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:417,155;;;H:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:256,149;;;E:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:246,184;;;H:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:256,149;;;G:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>"

            ' The proof variant asks for a proof that angle AGE is congruent to angle CHE.
            s &= "Segment,AB,is parallel to,Segment,CD<<SEP>>Angle,AGE,is congruent to,Angle,CHE"
        Else
            ' This literal stops after the parallel given, so the next line must begin with a
            ' colon to start the next given clause.
            s = "136,74:416,84;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>135,145:417,155;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>289,40:246,184;;;E:F;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>136,74:277,79;;;A:G;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:416,84;;;G:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:277,79;;;E:G;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:246,184;;;G:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>135,145:256,149;;;C:H;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:417,155;;;H:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>289,40:256,149;;;E:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>256,149:246,184;;;H:F;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>277,79:256,149;;;G:H;;;EF;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,AB,is parallel to,Segment,CD"
            ' The angles are expressed as 2x and 3x-6, and the string ends with an empty statement
            ' to prove.
            s &= ":Angle,AGE,has a measure of,2x,Degrees:Angle,CHG,has a measure of,3x-6,Degrees<<SEP>>"
        End If
        Return s
    End Function
    ''' <summary>
    ''' Segment CD crosses AB at E; the givens say CD bisects AB and that AB is 100.
    ''' </summary>
    Private Function segmentBisector() As String
        Dim i As Integer
        Dim s As String
        i = getRand(1, 2)
        If i = 1 Then
            ' The proof variant asks for AE to be shown as 50; its final clause ends in an empty
            ' unit field after the value.
            s = "152,146:410,95;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>241,57:314,188;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>152,146:277,121;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>277,121:410,95;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>241,57:277,121;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>277,121:314,188;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,AB,has a measure of,100,:Segment,CD,bisects,Segment,AB<<SEP>>Segment,AE,has a length of,50,"

        Else
            ' The solve variant gives AE as x and AB as 100, with an empty statement to prove.
            s = "152,146:410,95;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>241,57:314,188;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>152,146:277,121;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>277,121:410,95;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>241,57:277,121;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>277,121:314,188;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,CD,bisects,Segment,AB:Segment,AE,has a length of,x,:Segment,AB,has a length of,100,<<SEP>>"
        End If

        Return s
    End Function
    ''' <summary>
    ''' A triangle with three whole sides, so there are no split segments. The given is AC congruent
    ''' to BC, and the statement to prove is angle ABC congruent to angle BAC.
    ''' </summary>
    Private Function isoscelesTri() As String
        Dim s As String

        s = "184,134:285,57;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>285,57:360,193;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>360,193:184,134;;;C:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>"
        s = s & "Segment,AC,is congruent to,Segment,BC<<SEP>>Angle,ABC,is congruent to,Angle,BAC"
        Return s
    End Function
    ''' <summary>
    ''' Triangle ABC with E on AB and D on AC; DE and BD are drawn. Three givens lead to proving
    ''' that triangle BCD is isosceles.
    ''' </summary>
    Private Function triangleMedian() As String
        Dim s As String
        s = "100,162:297,49;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>297,49:435,151;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>100,162:435,151;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>271,156:224,91;;;D:E;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>100,162:224,91;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>224,91:297,49;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>100,162:271,156;;;A:D;;;AC;;;True;;;Line;;;;;;0;;;:"
        ' The string is split between records; the <<SEP>> that opens this piece ends the last
        ' record of the previous line, so the pieces must be joined exactly as written.
        s = s & "<<SEP>>271,156:435,151;;;D:C;;;AC;;;True;;;Line;;;;;;0;;;:<<SEP>>224,91:271,156;;;E:D;;;DE;;;True;;;Line;;;;;;0;;;:<<SEP>>271,156:297,49;;;D:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Segment,BD,is a median of,Triangle,ABC"
        ' An empty second kind and an empty unit field are kept for the one-sided statement is
        ' isosceles, so the clause still has five comma fields.
        s = s & ":Segment,DE,is a median of,Triangle,ABD:Segment,DE,is perpendicular to,Segment,AB<<SEP>>Triangle,BCD,is isosceles,,"

        Return s
    End Function
    ''' <summary>
    ''' AD and BC cross at E and are perpendicular. With AB = 10 and AE = 8 given, the unknown side
    ''' BE = x; under these givens the Pythagorean theorem gives x = 6.
    ''' </summary>
    Private Function trianglePhy() As String
        Dim s As String
        ' The split falls in the middle of the E:D record, and the next line finishes it; a single
        ' broken field breaks the whole record.
        s = "215,140:333,74;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>333,74:333,218;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>215,140:421,140;;;A:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>333,74:333,141;;;B:E;;;BC;;;True;;;Line;;;;;;0;;;:<<SEP>>333,141:333,218;;;E:C;;;BC;;;True;;;Line;;;;;;0;;;:<<SEP>>215,140:333,141;;;A:E;;;AD;;;True;;;Line;;;;;;0;;;:<<SEP>>333,141:421,140;;;E:D;;;AD;;;"
        s = s & "True;;;Line;;;;;;0;;;:<<SEP>>"
        s = s & "Segment,AD,is perpendicular to,Segment,BC:Segment,AB,has a length of,10,:Segment,AE,has a length of,8,:Segment,BE,has a length of,x,<<SEP>>"
        Return s
    End Function
    ''' <summary>
    ''' AB and CD bisect each other at E, and the triangle edges AC, DB and CB are drawn. The
    ''' statement to prove is that triangle BCE is equilateral.
    ''' </summary>
    Private Function triangleEq() As String
        Dim s As String
        ' This literal ends in the middle of a number pair, and the next line supplies its
        ' remainder, so the two must stay adjacent.
        s = "206,64:356,186;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>205,189:347,64;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>206,64:280,124;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>280,124:356,186;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>205,189:280,124;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>280,124:347,64;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>206,64:205,189;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>347,64:356"
        s = s & ",186;;;D:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>"
        s = s & "205,189:356,186;;;C:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Segment,AB,bisects,Segment,CD:Segment,CD,bisects,Segment,AB:Segment,BC,is congruent to,Segment,CE:Segment,AE,is congruent to,Segment,EC<<SEP>>Triangle,BCE,is equilateral,,"

        Return s
    End Function
    ''' <summary>
    ''' A side-side-side setup: C joins A and B, and D lies on AB. The givens are two pairs of
    ''' congruent segments, and the statement to prove is that triangles ACD and BCD are congruent.
    ''' </summary>
    Private Function triSSS() As String
        Dim s As String
        s = "171,51:174,193;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>171,51:472,112;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>174,193:472,112;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>472,112:172,112;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>171,51:172,112;;;A:D;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>172,112:174,193;;;D:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,AC,is congruent to,Segment,BC:"
        ' The statement to prove is split across two concatenations in the middle of the clause.
        s = s & "Segment,AD,is congruent to,Segment,BD<<SEP>>Triangle,ACD,"
        s = s & "is congruent to,Triangle,BCD"


        Return s
    End Function
    ''' <summary>
    ''' A side-angle-side setup. D is on AB and E is on CA; the crossing lines DC and BE meet at F.
    ''' </summary>
    Private Function triSAS() As String
        Dim s As String
        s = "264,54:191,180;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>191,180:329,180;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>329,180:264,54;;;C:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>228,116:296,116;;;D:E;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>264,54:228,116;;;A:D;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>228,116:191,180;;;D:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>329,180:296,116;;;C:E;;;CA;;;True;;;Line;;;;;;0;;;:<<SEP>>296,116:264,54;;;E:A;;;CA;;;True;;;Line;;;;;;0;;;:<<SEP>>"
        s = s & "228,116:296,116;;;D:E;;;DE;;;True;;;Line;;;;;;0;;;:<<SEP>>228,116:329,180;;;D:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>191,180:296,116;;;B:E;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>228,116:261,137;;;D:F;;;DC;;;True;;;Line;;;;;;0;;;:<<SEP>>261,137:329,180;;;F:C;;;DC;;;True;;;Line;;;;;;0;;;:<<SEP>>191,180:261,137;;;B:F;;;BE;;;True;;;Line;;;;;;0;;;:"
        ' The final literal pieces carry the F–E piece of BE in both directions before the givens
        ' begin.
        s = s & "<<SEP>>261,137:296,116;;;F:E;;;BE;;;True;;;Line;;;;;;0;;;:<<SEP>>296,116:261,137"
        s = s & ";;;E:F;;;BE;;;True;;;Line;;;;;;0;;;:"
        ' The givens are BD congruent to CE and AD congruent to AE, and the statement to prove is
        ' that angle BCD is congruent to angle CBE.
        s = s & "<<SEP>>Segment,BD,is congruent to,Segment,CE:Segment,AD,is congruent to,Segment,AE"
        s = s & "<<SEP>>Angle,BCD,is congruent to,Angle,CBE"

        Return s
    End Function
    ''' <summary>
    ''' An angle-side-angle setup. CD crosses AB at E, and there are right angles at A and B. AE and
    ''' BE are each 5, and the statement to prove is that triangles ACE and BDE are congruent.
    ''' </summary>
    Private Function triASA() As String
        Dim s As String
        s = "114,122:422,122;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>114,122:112,37;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>422,122:422,195;;;B:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>112,37:422,195;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>114,122:280,122;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>280,122:422,122;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:"
        ' The separator stands alone on this line to close the E:B record from the previous line.
        s = s & "<<SEP>>"
        s = s & "112,37:280,122;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>280,122:422,195;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,AE,has a length of,5,:Segment,BE,has a length of,5,:Angle,CAE,is a right angle,,:Angle,DBE,is a right angle,,<<SEP>>Triangle,ACE,is congruent to,Triangle,BDE"

        Return s
    End Function
    ''' <summary>
    ''' Five whole segments with no split pieces, so each record has an empty parent and the False
    ''' flag. The statement to prove is that triangles ACD and ABD are congruent.
    ''' </summary>
    Private Function triAAS() As String
        Dim s As String
        s = "170,64:377,64;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>170,64:221,194;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>221,194:436,194;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>436,194:377,64;;;D:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>170,64:436,194;;;A:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Segment,AC,is parallel to,Segment,BD:Angle,ACD,is congruent to,Angle,ABD<<SEP>>Triangle,ACD,is congruent to,Triangle,ABD"

        Return s
    End Function
    ''' <summary>
    ''' AD and BC cross at E, and AB is parallel to CD. The statement to prove is that triangles ABE
    ''' and DCE are similar.
    ''' </summary>
    Private Function triAA() As String
        Dim s As String
        s = "186,100:186,152;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>393,45:392,219;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>186,100:392,219;;;A:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>186,152:393,45;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>186,100:234,128;;;A:E;;;AD;;;True;;;Line;;;;;;0;;;:<<SEP>>234,128:392,219;;;E:D;;;AD;;;True;;;Line;;;;;;0;;;:<<SEP>>186,152:234,128;;;B:E;;;BC;;;True;;;Line;;;;;;0;;;:<<SEP>>"
        s = s & "234,128:393,45;;;E:C;;;BC;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,AB,is parallel to,Segment,CD<<SEP>>Triangle,ABE,is similar to,Triangle,DCE"


        Return s
    End Function
    ''' <summary>
    ''' Parallelogram ABCD, with the shape-kind field set to Parallelogram in each record. Opposite
    ''' sides are given as 2x-9 and -2x+39; making them equal gives 4x = 48, so x = 12 and each side
    ''' is 15. The statement to prove is left empty.
    ''' </summary>
    Private Function paraProp() As String
        Dim s As String
        s = "205,59:441,59;;;A:B;;;;;;False;;;Line;;;Parallelogram;;;0;;;:<<SEP>>441,59:382,194;;;B:C;;;;;;False;;;Line;;;Parallelogram;;;0;;;:<<SEP>>382,194:146,194;;;C:D;;;;;;False;;;Line;;;Parallelogram;;;0;;;:<<SEP>>146,194:205,59;;;D:A;;;;;;False;;;Line;;;Parallelogram;;;0;;;:<<SEP>>Quadrilateral,ABCD,is a parallelogram,,:Segment,CD,has a length of,-2x+39,:Segment,AB,has a length of,2x-9,<<SEP>>"
        Return s
    End Function

End Class
