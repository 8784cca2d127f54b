' Builds example problem strings for the Example class: fixed geometry diagrams with their
' statements, hand-picked matrices, linear systems, polynomial and vector sets, and randomly
' generated items such as piecewise functions, decimal equations, vector sums and fractions. The
' random generators read the shared complexity setting and call class helpers such as getRand and
' getPM. piecewiseFunc and avgVal also write shared state (vars, _numberOfVars, _complexity and
' the term limits), so calling them changes what later generators see. changeToInputFormat turns
' tagged markup back into a plain typed form, and exampleProb wraps its stored text when draw mode
' is on.
Imports System.Text.RegularExpressions

Partial Public Class Example

    ''' <summary>
    ''' The diagram strings that follow share one layout of sections joined by
    ''' "&lt;&lt;SEP&gt;&gt;". Each drawing entry holds two "x,y" points, labels such as "A:B", and
    ''' fields split by ";;;". Entries flagged True name the longer segment they lie on, so D:E and
    ''' E:B both carry DB. The last two sections are statements: the first may join several with
    ''' ":", and the second holds one statement or is empty.
    ''' </summary>
    Private Function trapProp() As String
        Dim wh As String
        wh = "217,84:359,84;;;A:B;;;;;;False;;;Line;;;Trapezoid;;;0;;;:<<SEP>>359,84:394,165;;;B:C;;;;;;False;;;Line;;;Trapezoid;;;0;;;:<<SEP>>394,165:182,165;;;C:D;;;;;;False;;;Line;;;Trapezoid;;;0;;;:<<SEP>>182,165:217,84;;;D:A;;;;;;False;;;Line;;;Trapezoid;;;0;;;:<<SEP>>217,84:394,165;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Quadrilateral,ABCD,is a trapezoid,,<<SEP>>Angle,BAC,is congruent to,Angle,ACD"
        Return wh
    End Function
    Private Function rhoProp() As String
        Dim wh As String
        wh = "291,56:385,146;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>385,146:272,218;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>272,218:178,128;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>178,128:291,56;;;D:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>178,128:385,146;;;D:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Quadrilateral,ABCD,is a rhombus,,<<SEP>>Triangle,ABD,is congruent to,Triangle,BDC"
        Return wh
    End Function
    Private Function rectProp() As String
        Dim wh As String
        wh = "199,76:383,76;;;A:B;;;;;;False;;;Line;;;Rectangle;;;0;;;:<<SEP>>383,76:383,181;;;B:C;;;;;;False;;;Line;;;Rectangle;;;0;;;:<<SEP>>383,181:199,181;;;C:D;;;;;;False;;;Line;;;Rectangle;;;0;;;:<<SEP>>199,181:199,76;;;D:A;;;;;;False;;;Line;;;Rectangle;;;0;;;:<<SEP>>199,181:383,76;;;D:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>199,76:383,181;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>199,181:291,128;;;D:E;;;DB;;;True;;;Line;;;;;;0;;;:<<SEP>>291,128:383,76;;;E:B;;;DB;;;True;;;Line;;;;;;0;;;:<<SEP>>199,76:291,128;;;A:E;;;AC;;;True;;;Line;;;;;;0;;;:<<SEP>>291,128:383,181;;;E:C;;;AC;;;True;;;Line;;;;;;0;;;:<<SEP>>Quadrilateral,ABCD,is a rectangle,,<<SEP>>Triangle,ABC,is congruent to,Triangle,ADB"
        Return wh
    End Function
    Private Function sqProp() As String
        Dim wh As String
        wh = "345,93:343,208;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>343,208:228,206;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>228,206:230,91;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>230,91:345,93;;;D:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>228,206:345,93;;;C:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Quadrilateral,ABCD,is a square,,<<SEP>>Angle,ACD,is congruent to,Angle,ACB"
        Return wh
    End Function
    Private Function provePara() As String
        Dim wh As String
        wh = "168,71:399,71;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>168,71:121,173;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>121,173:362,173;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>362,173:399,71;;;D:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Segment,AB,is parallel to,Segment,CD:Segment,AC,is parallel to,Segment,DB<<SEP>>Quadrilateral,ABDC,is a parallelogram,,"
        Return wh
    End Function
    Private Function proveTrap() As String
        Dim wh As String
        wh = ""
        Return wh
    End Function
    Private Function proveRho() As String
        Dim wh As String
        wh = "349,106:332,209;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>332,209:233,166;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>233,166:250,63;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>250,63:349,106;;;D:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>233,166:349,106;;;C:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>292,135:250,63;;;E:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>233,166:292,135;;;C:E;;;CA;;;True;;;Line;;;;;;0;;;:<<SEP>>292,135:349,106;;;E:A;;;CA;;;True;;;Line;;;;;;0;;;:<<SEP>>Triangle,ACD,is congruent to,Triangle,ACB:Angle,ACD,is congruent to,Angle,ACB:Segment,DE,is a perpendicular bisector of,Segment,AC:Angle,ACD,is congruent to,Angle,CAD<<SEP>>Quadrilateral,ABCD,is a rhombus,,"
        Return wh
    End Function
    Private Function proveRect() As String
        Dim wh As String
        wh = "157,54:360,54;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>360,54:360,170;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>360,170:157,170;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>157,170:157,54;;;D:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>157,170:360,54;;;D:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>157,54:360,170;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>157,170:258,112;;;D:E;;;DB;;;True;;;Line;;;;;;0;;;:<<SEP>>258,112:360,54;;;E:B;;;DB;;;True;;;Line;;;;;;0;;;:<<SEP>>157,54:258,112;;;A:E;;;AC;;;True;;;Line;;;;;;0;;;:<<SEP>>258,112:360,170;;;E:C;;;AC;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,BD,bisects,Segment,AC:Segment,AC,bisects,Segment,BD:Angle,ABC,is a right angle,,:Angle,BAD,is a right angle,,<<SEP>>Quadrilateral,ABCD,is a rectangle,,"
        Return wh
    End Function
    Private Function proveSq() As String
        Dim wh As String
        wh = "336,78:336,222;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>336,222:192,222;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>192,222:192,78;;;C:D;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>192,78:336,78;;;D:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>192,222:336,78;;;C:A;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Triangle,ABC,is congruent to,Triangle,ADC:Angle,ABC,is a right angle,,:Quadrilateral,ABCD,is a parallelogram,,:Segment,AB,is congruent to,Segment,AD:Angle,BCD,is a right angle,,<<SEP>>Quadrilateral,ABCD,is a square,,"
        Return wh
    End Function
    Private Function proveCirCong() As String
        Dim wh As String
        ' Point and Circle entries repeat the centre as their first point, and the circle entries
        ' carry a number (53) in the field that is 0 for lines.
        wh = "184,100:184,100;;;A:;;;;;;False;;;Point;;;;;;0;;;:<<SEP>>184,100:227,131;;;A:;;;;;;False;;;Circle;;;;;;53;;;:<<SEP>>338,89:338,89;;;B:;;;;;;False;;;Point;;;;;;0;;;:<<SEP>>338,89:379,123;;;B:;;;;;;False;;;Circle;;;;;;53;;;:<<SEP>>184,100:338,89;;;A:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>184,100:237,96;;;A:C;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>237,96:338,89;;;C:B;;;AB;;;True;;;Line;;;;;;0;;;A:<<SEP>>184,100:285,93;;;A:D;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>285,93:338,89;;;D:B;;;AB;;;True;;;Line;;;;;;0;;;B:<<SEP>>184,100:275,226;;;A:E;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>184,100:215,143;;;A:F;;;AE;;;True;;;Line;;;;;;0;;;:<<SEP>>215,143:275,226;;;F:E;;;AE;;;True;;;Line;;;;;;0;;;A:<<SEP>>275,226:338,89;;;E:B;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>275,226:316,137;;;E:G;;;EB;;;True;;;Line;;;;;;0;;;:<<SEP>>316,137:338,89;;;G:B;;;EB;;;True;;;Line;;;;;;0;;;B:<<SEP>>237,96:275,226;;;C:E;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>237,96:285,93;;;C:D;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>285,93:275,226;;;D:E;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>Angle,CAE,is congruent to,Angle,DBE:Angle,AEC,is congruent to,Angle,BED:Segment,AE,is congruent to,Segment,BE<<SEP>>Circle,A,is congruent to,Circle,B"
        Return wh
    End Function
    Private Function proveCirRadius() As String
        Dim wh As String
        wh = "281,140:281,140;;;A:;;;;;;False;;;Point;;;;;;0;;;:<<SEP>>281,140:218,99;;;A:;;;;;;False;;;Circle;;;;;;75;;;:<<SEP>>281,140:336,87;;;A:B;;;;;;False;;;Line;;;;;;0;;;:A<<SEP>>210,112:353,163;;;C:D;;;;;;False;;;Line;;;;;;0;;;A:A<<SEP>>210,112:281,140;;;C:A;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>281,140:353,163;;;A:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>Segment,AB,has a length of,x+5,:Segment,CD,has a length of,3x+4,<<SEP>>"
        Return wh
    End Function
    Private Function proveCirChords() As String
        Dim wh As String
        wh = "262,124:262,124;;;A:;;;;;;False;;;Point;;;;;;0;;;:<<SEP>>262,124:337,162;;;A:;;;;;;False;;;Circle;;;;;;84;;;:<<SEP>>262,124:341,94;;;A:B;;;;;;False;;;Line;;;;;;0;;;:A<<SEP>>268,40:330,174;;;C:D;;;;;;False;;;Line;;;;;;0;;;A:A<<SEP>>262,124:300,110;;;A:E;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>300,110:341,94;;;E:B;;;AB;;;True;;;Line;;;;;;0;;;:<<SEP>>268,40:300,110;;;C:E;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>300,110:330,174;;;E:D;;;CD;;;True;;;Line;;;;;;0;;;:<<SEP>>Angle,AEC,is a right angle,,<<SEP>>Segment,CE,is congruent to,Segment,DE"
        Return wh
    End Function
    Private Function proveCirArcs() As String
        Dim wh As String
        wh = ""
        Return wh
    End Function
    Private Function proveCirTan() As String
        Dim wh As String
        wh = "235,118:235,118;;;A:;;;;;;False;;;Point;;;;;;0;;;:<<SEP>>235,118:297,145;;;A:;;;;;;False;;;Circle;;;;;;68;;;:<<SEP>>235,118:281,68;;;A:B;;;;;;False;;;Line;;;;;;0;;;:A<<SEP>>281,68:394,160;;;B:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>235,118:394,160;;;A:C;;;;;;False;;;Line;;;;;;0;;;:<<SEP>>235,118:301,135;;;A:D;;;AC;;;True;;;Line;;;;;;0;;;:<<SEP>>301,135:394,160;;;D:C;;;AC;;;True;;;Line;;;;;;0;;;A:<<SEP>>Segment,BC,has a length of,15,:Segment,AC,has a length of,17,:Segment,AB,has a length of,x,:Segment,BC,is tangent to,Circle,A<<SEP>>"
        Return wh
    End Function
    ''' <summary>
    ''' Every candidate is a square matrix written as "M[...]", with rows split by "_" and entries
    ''' by ",", from 2x2 up to 5x5.
    ''' </summary>
    Private Function eigen() As String
        Dim s As Integer
        Dim potentialF As New ArrayList
        potentialF.Add("M[-13,-8,-4_12,7,4_24,16,7]")
        potentialF.Add("M[-1,2_-6,6]")
        potentialF.Add("M[19,25,30,5_-23,-30,-35,-5_7,9,10,1_-3,-4,-5,-1]")
        potentialF.Add("M[-2,1,-2,-4_12,1,4,9_6,5,-2,-4_3,-4,5,10]")
        potentialF.Add("M[1,0,1,1_0,1,1,1_1,1,1,0_1,1,0,1]")
        potentialF.Add("M[29,14,2,6,-9_-47,-22,-1,-11,13_19,10,5,4,-8_-19,-10,-3,-2,8_7,4,3,1,-3]")
        ' The random index selects one of the six listed matrices.
        s = r.Next(0, potentialF.Count)
        Return CType(potentialF.Item(s), String)

    End Function
    Private Function trigEqInterval() As String
        Dim q, wh As String
        Dim eq As New EquationStr(trigEqSinCos)
        q = eq.str
        ' Appends an interval restriction on the equation's first variable, after a "_" separator.
        wh = q & "_0<=" & eq.getVar(0) & "<=2`"
        Return wh
    End Function
    ''' <summary>
    ''' Changes shared state before it builds the string: it fixes one variable "x" and forces
    ''' _complexity to 1. Each appended call adds another "x" to vars.
    ''' </summary>
    Private Function piecewiseFunc() As String
        Dim wh As String
        _numberOfVars = 1

        vars.Add("x")
        _complexity = 1
        ' Because complexity has just been set to 1, this draws from 2 to 2, so two pieces are the
        ' usual result.
        Dim parts As Integer = getRand(2, 1 + complexity)
        Dim restrict As String
        Dim lastInt As String
        wh = "f(x)=P["
        For i = 1 To parts
            If i = 1 Then
                ' Only the first piece sets lastInt. Later pieces reuse it as their lower bound,
                ' so with lastInt 3 the pieces read "x<3" and then "x>=3".
                lastInt = getRand(0, 5)
                restrict = "x<" & lastInt
            ElseIf i = parts Then
                restrict = "x>=" & lastInt
            Else
                restrict = lastInt & "<=x<" & getRand(CType(lastInt, Integer) + 1, CType(lastInt, Integer) + 1 + 4)
            End If
            ' TrimStart drops a leading "+" from the polynomial. Each piece ends in ":" so the
            ' pieces can be split later.
            wh = wh & polynomial(True).TrimStart("+") & "," & restrict & ":"
        Next
        ' Removes the ":" left after the last piece before the bracket is closed.
        wh = wh.TrimEnd(":")
        wh = wh & "]"
        ' Adds the point at which f is evaluated. Removing "+" strips a positive sign, so "+4"
        ' becomes "4".
        wh = wh & ("_f(" & getPM() & getRand(0, complexity * 3) & ")").Replace("+", "")
        Return wh

    End Function
    ''' <summary>
    ''' Output looks like name[type,a,b,...], with params values each drawn between complexity and
    ''' ten times complexity.
    ''' </summary>
    Public Function areaVolume(ByVal name As String, ByVal type As String, ByVal params As Integer, Optional ByVal square As Boolean = False) As String
        Dim wh As String
        wh = name & "[" & type & ","
        Dim s As String
        ' The value is drawn once, before the loop, so square mode repeats it. With params 3 the
        ' result is "V[cube,7,7,7]".
        s = getRand(complexity, 10 * complexity) & ","
        For i = 1 To params
            If square = True Then
                wh = wh & s
            Else
                wh = wh & getRand(complexity, 10 * complexity) & ","
            End If
        Next
        ' Drops the comma left after the last value.
        wh = wh.TrimEnd(",")
        wh = wh & "]"
        Return wh


    End Function
    Private Function decimalNum() As String
        Dim wh As String
        ' The whole part grows with complexity. The fraction part is drawn from six-digit bounds.
        wh = getRand(2, complexity * 10000) & "." & getRand(100000, 999999)
        Return wh
    End Function
    ''' <summary>
    ''' The upper bound is 200*complexity when large is set, and 11*complexity otherwise. The unit
    ''' text is appended with no space.
    ''' </summary>
    Public Function units(ByVal unit As String, Optional ByVal large As Boolean = False) As String
        Dim wh As String
        If large Then
            wh = getRand(2, complexity * 100 + 100 * complexity)
        Else
            wh = getRand(2, complexity * 10 + complexity)
        End If
        wh = wh & unit
        Return wh
    End Function
    Property isGraphExample() As Boolean
        Get
            Return _graphExample
        End Get
        Set(ByVal Value As Boolean)
            _graphExample = Value
        End Set
    End Property
    ''' <summary>
    ''' Resets through defaults(), then sets up one variable with between 1 and 2*complexity terms
    ''' and powers up to complexity.
    ''' </summary>
    Public Function avgVal() As String
        defaults()
        vars.Add("x")
        _numberOfVars = 1
        _minTerms = 1
        _maxTerms = complexity * 2
        _maxPower = complexity
        createAllowed(0, 5, 1)
        createAllowed(1, 5, 2)
        Dim top As PolyStr
        Dim upper As String
        Dim lower As String
        Dim whf As String
        ' Draws again until the polynomial contains x, so a constant-only draw is never returned.
        Do
            top = New PolyStr(createPolyNew(False, False))
        Loop Until top.hasVariable("x")
        whf = "f(x)=" & top.str
        upper = getPM() & getRand(complexity * 2)
        lower = getPM() & getRand(complexity * 2)
        ' Orders the two bounds so the lower one comes first. For upper "-2" and lower "+5", the
        ' result is "_-2<x<+5", which the replacements below turn into "_-2<x<5".
        If CInt(upper) > CInt(lower) Then
            whf = whf & "_" & lower & "<x<" & upper
        Else
            whf = whf & "_" & upper & "<x<" & lower
        End If
        ' Removes a "+" sign left at the start of a bound.
        whf = whf.Replace("_+", "_")
        whf = whf.Replace("<+", "<")
        Return whf
    End Function
    ''' <summary>
    ''' An empty input returns "" at once, before any parsing objects are used.
    ''' </summary>
    Public Function changeToInputFormat(ByVal ins As String) As String
        Dim wh As String
        Dim count As Integer

        wh = ""
        Dim sh As New StepHolder(Nothing)
        Dim res As String
        If ins = "" Then
            Return wh
        End If
        Dim w As String
        Dim m As MathChar

        ' The text is cleaned first, then exponent tags are replaced, then roots are changed, and
        ' the character pass and tag replacements below depend on the results of those steps.
        wh = sh.cleanInput(ins)

        wh = New Problem("").replaceExpTags(wh, True)

        wh = New Problem("").changeRootToInput(wh)

        ' Each character is wrapped in MathChar. Of the characters it reports as exponents, only
        ' odd-numbered ones (1st, 3rd, ...) are kept, so for each opening and closing pair only
        ' the first survives.
        For Each c As Char In wh.ToCharArray()
            w = c
            m = New MathChar(w)
            If m.isExponent Then
                count = count + 1
                If count Mod 2 = 1 Then
                    res = res + w
                End If
            Else
                res = res + w
            End If
        Next
        wh = res

        ' The index-2 marker is removed first, so a square root keeps no index. Other root indexes
        ' are kept and followed by ":".
        wh = wh.Replace("<I>2<i>", "")
        wh = wh.Replace("<R>", "~")
        wh = wh.Replace("<F>", "")
        wh = wh.Replace("<f>", "")
        wh = wh.Replace("<I>", "")
        wh = wh.Replace("<i>", ":")


        ' Strips the bracket between "~" and a numeric index, so "~(3:" becomes "~3:".
        Dim top As New Regex("~\(([0-9]+):")
        wh = top.Replace(wh, "~$1:")

        wh = wh.Replace("<r>", "")
        wh = wh.Replace("<N>", "_")
        wh = wh.Replace("<n>", "")
        ' Removes a "+" sign left just after the ":" separator.
        wh = wh.Replace(":+", ":")
        ' Turns a "<O>name,arg<o>" tag into function notation, so "<O>sin,x<o>" becomes "sin(x)".
        Dim cont As New Regex("\<O\>([a-z]+)\,([a-z]+)\<o\>")
        wh = cont.Replace(wh, "$1($2)")
        ' Rewrites an integral tag as "integral[...]", closing with "]" where "<a>" stood.
        wh = wh.Replace("<A>integral,", "integral[").Replace("<a>", "]")
        Return wh
    End Function
    Public Property exampleProb() As String
        Get
            ' In draw mode the stored text is wrapped in a "<Z>DRAW," tag, and the setter stores
            ' the text unwrapped.
            If isDrawMode Then
                Return "<Z>DRAW," & _exampleProb & "<z>"
            Else
                Return _exampleProb
            End If

        End Get
        Set(ByVal Value As String)
            _exampleProb = Value
        End Set
    End Property
    ''' <summary>
    ''' Equations are separated by "_", and indexed variables are written x[1], x[2], and so on. The
    ''' candidate systems differ in their numbers of equations and unknowns.
    ''' </summary>
    Private Function linearAlgSystem() As String
        Dim s As Integer
        Dim potentialF As New ArrayList
        potentialF.Add("2x[1]+3x[2]-3x[3]=0_x[1]+2x[2]+x[3]=3_x[1]+3x[2]+3x[3]=7")
        potentialF.Add("x[1]+2x[2]=1_2x[1]+x[3]=2_3x[1]+2x[2]+x[3]-x[4]=4")
        potentialF.Add("2x[1]-2x[2]=0_x[3]+3x[4]=2_3x[1]-3x[2]=0_x[1]-x[2]+2x[3]+6x[4]=4")
        potentialF.Add("2x[1]+x[2]-x[4]=4_x[2]+x[4]+x[5]=4_x[1]-x[3]+2x[4]=0")
        potentialF.Add("2x[1]+x[2]-x[3]-2x[4]+2x[5]+x[6]+5x[7]=21_x[1]+x[2]-3x[3]+x[4]+x[5]+x[6]+2x[7]=-5_x[1]+2x[2]-8x[3]+5x[4]+x[5]+x[6]-6x[7]=-15_3x[1]+3x[2]-9x[3]+3x[4]+6x[5]+5x[6]+2x[7]=-24_-2x[1]-x[2]+x[3]+2x[4]+x[5]+x[6]-9x[7]=-30")
        potentialF.Add("x[1]+2x[2]+x[4]=7_x[1]+x[2]+x[3]-x[4]=3_3x[1]+x[2]+5x[3]-7x[4]=1")
        potentialF.Add("x[1]+2x[2]+2x[3]=4_x[1]+3x[2]+3x[3]=5_2x[1]+6x[2]+5x[3]=6")
        s = r.Next(0, potentialF.Count)
        Return CType(potentialF.Item(s), String)

    End Function
    ''' <summary>
    ''' Each candidate is a set "S=B[...]" of comma-separated polynomials, with exponents enclosed
    ''' between "^" markers.
    ''' </summary>
    Private Function polySet() As String
        Dim s As Integer
        Dim potentialF As New ArrayList
        potentialF.Add("S=B[2x^4^+3x^3^+2x^2^-x+10,-x^4^-2x^3^+x^2^+5x-8,2x^4^+x^3^+10x^2^+17x-2]")
        potentialF.Add("S=B[3x^4^-2x^3^+4x^2^+6x-1,-3x^4^+x^3^+4x+2,4x^4^+5x^3^-2x^2^+3x+1,2x^4^-7x^3^+4x^2^+2x+1]")
        potentialF.Add("S=B[2+x-3x^2^-8x^3^,1+x+x^2^+5x^3^,3-4x^2^-7x^3^]")
        potentialF.Add("S=B[x^2^-x+5,4x^3^-x^2^+5x,3x+2]")
        s = r.Next(0, potentialF.Count)
        Return CType(potentialF.Item(s), String)

    End Function
    ''' <summary>
    ''' When n is omitted, a size is drawn again until it is not 4. Sizes 3, 5 and 6 have
    ''' candidates, each a set of column vectors written "M[a_b_...]".
    ''' </summary>
    Private Function vectorSet(Optional ByVal n As Integer = -1) As String
        Dim s As Integer
        Dim potentialF As New ArrayList
        If n = -1 Then
            Do
                n = getRand(3, 6)
            Loop Until n <> 4
        End If

        If n = 3 Then
            potentialF.Add("S=B[M[-7_5_1],M[-6_5_0],M[-12_7_4]]")
            potentialF.Add("S=B[M[6_2_1],M[4_-3_1],M[5_8_2]]")
        ElseIf n = 5 Then
            potentialF.Add("S=B[M[2_-1_3_1_2],M[1_2_-1_5_2],M[2_1_-3_6_1],M[-6_7_-1_0_1]]")
            potentialF.Add("S=B[M[2_-1_3_4_2],M[6_2_-1_3_4],M[4_3_-4_-1_2]]")

        ElseIf n = 6 Then
            potentialF.Add("S=B[M[2_-1_3_1_0_3],M[9_-6_-2_3_2_1],M[1_1_1_0_0_1],M[-3_1_4_2_1_2],M[6_-2_1_4_3_2]]")
        End If

        ' The index comes from getRand with Count-1 as its argument, unlike the r.Next calls in
        ' the other list pickers.
        s = getRand(potentialF.Count - 1)
        Return CType(potentialF.Item(s), String)

    End Function
    ''' <summary>
    ''' Vector length is 2 at complexity 1, is 2 or 3 by a random flag at complexity 2, and is 3 at
    ''' complexity 3.
    ''' </summary>
    Private Function vectorArith() As String
        Dim wh As String
        Dim size As Integer = 2
        If complexity = 2 And getRandBool() Then
            size = 3
        ElseIf complexity = 3 Then
            size = 3
        End If
        If getRandBool() Then
            wh = getVector(size) & "-" & getVector(size)

        Else
            wh = getVector(size) & "+" & getVector(size)
        End If
        ' At complexity 2 a random flag can replace the first expression with a new one of the
        ' same size.
        If getRandBool() And complexity = 2 Then
            If getRandBool() Then
                wh = getVector(size) & "-" & getVector(size)

            Else
                wh = getVector(size) & "+" & getVector(size)
            End If
        End If

        Return wh

    End Function
    Private Function vectorDot() As String
        Dim wh As String
        Dim size As Integer = 2
        If complexity = 2 And getRandBool() Then
            size = 3
        ElseIf complexity = 3 Then
            size = 3
        End If

        ' Joins two vectors of equal size with "*".
        wh = getVector(size) & "*" & getVector(size)
        Return wh

    End Function
    ''' <summary>
    ''' Three components are always drawn, each from 1 to 10*complexity and each negated on its own
    ''' random flag. Only the first two are used when s is 2.
    ''' </summary>
    Private Function getVector(ByVal s As Integer) As String
        Dim wh As String
        Dim x1 As String = getRand(1, complexity * 10)
        Dim x2 As String = getRand(1, complexity * 10)
        Dim x3 As String = getRand(1, complexity * 10)
        If getRandBool() Then
            x1 = "-" & x1
        End If
        If getRandBool() Then
            x2 = "-" & x2
        End If
        If getRandBool() Then
            x3 = "-" & x3
        End If
        If s = 2 Then
            wh = "(" & x1 & "," & x2 & ")"

        Else
            wh = "(" & x1 & "," & x2 & "," & x3 & ")"
        End If
        Return wh

    End Function
    ''' <summary>
    ''' The pieces are joined with no operators between them, so the getPM() prefix on each piece
    ''' acts as its sign or operator.
    ''' </summary>
    Private Function equationDecimal() As String
        Dim whf As String
        Dim comp, decVal, int1, int2, int3, dec2 As String
        decVal = getPM() & getRand(1, 10 * complexity) & "." & getRand(1, 10 * complexity)
        comp = getRand(1, 5)
        int1 = getPM() & getRand(0, 5 * complexity)
        int2 = getPM() & getRand(0, 5 * complexity)
        dec2 = getPM() & getRand(0, 5 * complexity) & "." & getRand(0, 5 * complexity)
        int3 = getPM() & getRand(0, 5 * complexity) & "." & getRand(0, 5 * complexity)
        ' comp selects one of five layouts. Each places the decimal x-term on a different side or
        ' in a different position among the constant terms.
        If comp = "1" Then
            whf = decVal & "x" & int1 & "=" & int2
        ElseIf comp = "2" Then
            whf = int1 & decVal & "x" & int2 & "=" & dec2 & int3
        ElseIf comp = "3" Then
            whf = int1 & int2 & "=" & dec2 & int3 & decVal & "x"
        ElseIf comp = "4" Then
            whf = int1 & int2 & "=" & int3 & decVal & "x"
        ElseIf comp = "5" Then
            whf = int1 & "=" & dec2 & decVal & "x" & int3
        End If

        Return whf
    End Function
    ''' <summary>
    ''' Each candidate lists curves separated by "_". The picked pair or triple bounds a region.
    ''' </summary>
    Private Function areaCurves() As String
        Dim potential As New ArrayList, ua As String
        potential.Add("y=x_y=x^2^")
        potential.Add("y=x^2^+3_y=x")
        potential.Add("y=2x_y=x^2^-4x")
        potential.Add("x=y^3^-y_x=1-y^4^")
        potential.Add("x=3y_x+y=0_7x+3y=24")
        potential.Add("y=x_y=x^3^")
        potential.Add("y=x_y=x^4^")
        potential.Add("y=~(x)~_y=x/2")
        potential.Add("x=1-y^2^_x=y^2^-1")
        potential.Add("y=x^2^_y=x^4^")
        potential.Add("y=x^4^-x^2^_y=1-x^2^")
        ua = potential.Item(getRand(potential.Count - 1))
        Return ua

    End Function
    Private Function volumeCurves() As String
        Dim potential As New ArrayList, ua As String
        potential.Add("y=x_y=x^2^")
        potential.Add("y=x^2^+3_y=x")
        potential.Add("y=2x_y=x^2^-4x")
        potential.Add("x=y^3^-y_x=1-y^4^")
        potential.Add("x=3y_x+y=0_7x+3y=24")
        potential.Add("y=x_y=x^3^")
        potential.Add("y=x_y=x^4^")
        potential.Add("y=~(x)~_y=x/2")
        ' This four-curve candidate appears only here, and the rest match the list in areaCurves.
        potential.Add("y=x+5_y=2_y=-1_x=y^2^")
        potential.Add("x=1-y^2^_x=y^2^-1")
        potential.Add("y=x^2^_y=x^4^")
        potential.Add("y=x^4^-x^2^_y=1-x^2^")
        ua = potential.Item(getRand(potential.Count - 1))
        Return ua
    End Function
    Private Function percent() As String
        ' The value comes from getRand with 100*complexity as its argument, followed by a percent
        ' sign.
        Return getRand(100 * complexity) & "%"
    End Function
    Private Function simplifyFractions() As String
        Dim a, b, c As Integer
        a = getRand(1, complexity * 10)
        c = getRand(1, complexity * 10)
        b = getRand(1, complexity * 10)
        ' The numerator and denominator share the factor a, so the fraction can be reduced. With
        ' a=3, c=4 and b=5 the result is "12/15".
        Return (a * c) & "/" & (a * b)
    End Function
    Private Function ratio() As String
        Dim wh As String
        ' Both sides are drawn up to 5*complexity^2, so at complexity 2 each can reach 20.
        wh = getRand(1, 5 * complexity ^ 2) & ":" & getRand(1, 5 * complexity ^ 2)
        Return wh
    End Function

End Class
