''' <summary>
''' Produces step-by-step worked solutions for the area, perimeter, volume and surface area of the
''' shape parsed from the input string. Each formula method follows the same order: read its
''' arguments by position from cShapeTxt, then merge checkInput and return at once if that marked
''' the problem complete. Next it adds the general formula step, sets startPoly and adds a
''' substitution step built as an expression string. Finally it merges the steps from simplify,
''' which hands that string to PolyOper together with probInfo. Argument positions differ by shape:
''' cylinder and cone read height first and radius second, while circle and sphere read radius
''' first. Pi is substituted as 3.14.
''' </summary>
Public Class ShapesOper
    ''' <summary>
    ''' Parsed once in the constructor; every method reads its arguments from it by position.
    ''' </summary>
    Dim cShapeTxt As ShapeStr
    ''' <summary>
    ''' Passed unchanged to each PolyOper that simplify creates.
    ''' </summary>
    Dim probInfo As ProblemInfo

    Sub New(ByVal ins As String, ByVal pInfo As ProblemInfo)
        cShapeTxt = New ShapeStr(ins)
        probInfo = pInfo
    End Sub

    ''' <summary>
    ''' Adds one "No Solution" step for each negative argument, so two negative values give two such
    ''' steps. The problemComplete flag it sets is what makes every caller stop before adding
    ''' formula steps.
    ''' </summary>
    Function checkInput() As StepHolder
        Dim sl1 As New StepHolder(Nothing)
        For Each ex As ExprStr In cShapeTxt._args
            If ex.isNegative Then
                sl1.add("No Solution", "A negative number cannot be used in this case.", 2)
                sl1.problemComplete = True
            End If
        Next
        Return sl1
    End Function

    Function areaRectangle(ByVal shape As String) As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim len As ExprStr = cShapeTxt.arg(0)
        Dim wid As ExprStr = cShapeTxt.arg(1)

        ' Runs before any formula step, so negative input yields only the "No Solution" steps.
        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "A=L*W"
        exp = "The area of a " & shape & " is equal to the length times the width."

        sl1.add(ins, exp)
        sl1.startPoly = "A="

        ' With L=4 and W=6 this builds "4*6", which simplify reduces.
        ins = len.str & "*" & wid.str
        sl1.add(ins, "Substitute the values of the length (#L=" & len.str & "#) and width (#W=" & wid.str & "#) into the formula for the area of a " & shape & ".")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function perimRectangle(ByVal shape As String) As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim len As ExprStr = cShapeTxt.arg(0)
        Dim wid As ExprStr = cShapeTxt.arg(1)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "P=L+L+W+W=2L+2W"
        exp = "The perimeter of a " & shape & " is equal to the sum of all sides of the " & shape & "."

        sl1.add(ins, exp)
        sl1.startPoly = "P="

        ' With L=4 and W=6 this builds "2*4+2*6", which simplifies to 20.
        ins = "2*" & len.str & "+2*" & wid.str
        sl1.add(ins, "Substitute the values of the length (#L=" & len.str & "#) and width (#W=" & wid.str & "#) into the formula for the perimeter of a " & shape & ".")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function areaCircle() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim rad As ExprStr = cShapeTxt.arg(0)
        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "A=`r^2^"
        exp = "The area of a circle is equal to Pi (#`#) times the radius (#r#) squared."

        sl1.add(ins, exp)
        sl1.startPoly = "AAPPROX"

        ' A radius that is a fraction, has a root or has an exponent is wrapped in parentheses, so
        ' the square covers the whole value. With r=1/2 this builds "+3.14*(1/2)^2^" rather than
        ' "+3.14*1/2^2^".
        If rad.isFraction Or rad.hasRoot Or rad.hasExp Then
            ins = "+3.14*(" & rad.str & ")^2^"
        Else
            ins = "+3.14*" & rad.str & "^2^"
        End If

        sl1.add(ins, "Substitute in the value of the radius (#r=" & rad.str & "#) into the formula for the area of a circle.  Pi (#`#) is approximately equal to #3.14#.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function circumCircle() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim rad As ExprStr = cShapeTxt.arg(0)
        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ' Two formula steps precede substitution: first the diameter form, then the radius form
        ' that the substitution actually uses.
        ins = "C=`d"
        exp = "The circumference of a circle is equal to Pi (#`#) times the diameter (#d#)."
        sl1.add(ins, exp)

        ins = "C=2`r"
        exp = "Since the diameter is equal to #2# times the radius (#r#), the formula for circumference using radius is #" & ins & "#."
        sl1.add(ins, exp)

        sl1.startPoly = "CAPPROX"
        ' With r=5 this builds "+3.14*2*5", which gives 31.4.
        ins = "+3.14*2*" & rad.str
        sl1.add(ins, "Substitute the value of the radius (#r=" & rad.str & "#) into the formula for the area of a circle.  Pi (#`#) is approximately equal to #3.14#.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function areaTriangleParallelogram(ByVal shape As String) As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim hei As ExprStr
        Dim bas As ExprStr
        Dim ins As String
        Dim exp As String

        ' The branch tests the parsed keyword, not the shape parameter, which only feeds the
        ' explanation text. In both branches the base is arg(0) and the height is arg(1).
        If cShapeTxt.isParallelogram Then
            hei = cShapeTxt.arg(1)
            bas = cShapeTxt.arg(0)

            ins = "A=bh"
            exp = "The area of a " & shape & " is equal to the base (#b#) times the height (#h#)."
        Else
            hei = cShapeTxt.arg(1)
            bas = cShapeTxt.arg(0)

            ins = "A=1/2 bh"
            exp = "The area of a " & shape & " is equal to #1/2# the base (#b#) times the height (#h#)."

        End If

        sl1.add(ins, exp)
        sl1.startPoly = "A="

        If cShapeTxt.isParallelogram Then
            ins = "+" & hei.str & "*" & bas.str
        Else
            ' Height is placed before base in the product. For a triangle with b=6 and h=4 this
            ' builds "+1/2*4*6", which gives 12.
            ins = "+1/2*" & hei.str & "*" & bas.str
        End If

        sl1.add(ins, "Substitute the value of the base (#b=" & bas.str & "#) and height (#h=" & hei.str & "#) into the formula for the area of a " & shape & ".")
        sl1.merge(simplify(ins))
        Return sl1
    End Function


    Function areaTrapezoid() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        ' The bases sit at positions 0 and 2, with the height between them at position 1.
        Dim b1 As ExprStr = cShapeTxt.arg(0)
        Dim b2 As ExprStr = cShapeTxt.arg(2)
        Dim hei As ExprStr = cShapeTxt.arg(1)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String
        Dim exp As String
        ins = "A=1/2 h(b<S>1<s>PLUSb<S>2<s>)"
        exp = "The area of a trapezoid is equal to #1/2# times the height (#h#) times the sum of the bases (#b<S>1<s>PLUSb<S>2<s>#)."

        sl1.add(ins, exp)
        sl1.startPoly = "A="

        ' The height multiplies a parenthesised group formed by joining b1.str and b2.addplus
        ' directly.
        ins = "+1/2*" & hei.str & "(" & b1.str & b2.addplus & ")"
        sl1.add(ins, "Substitute the values of the height (#h=" & hei.str & "#) and bases (#b<S>1<s>=" & b1.str & " and b<S>2<s>=" & b2.addplus & "#) into the formula for the area of a trapezoid.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function volumeCube() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        ' A box reads length, width and height from positions 0, 1 and 2. With 2, 3 and 4 the
        ' substitution is "2*3*4", which gives 24.
        Dim len As ExprStr = cShapeTxt.arg(0)
        Dim wid As ExprStr = cShapeTxt.arg(1)
        Dim hei As ExprStr = cShapeTxt.arg(2)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "V=lwh"
        exp = "The volume of a box is equal to the length (#l#) times the width (#w#) times the height (#h#)."

        sl1.add(ins, exp)
        sl1.startPoly = "V="

        ins = len.str & "*" & wid.str & "*" & hei.str
        sl1.add(ins, "Substitute the values of the length (#l=" & len.str & "#), the width (#w=" & wid.str & "#), and the height (#h=" & hei.str & "#) into the formula.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function volumeCylinder() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        ' Height comes first and radius second, the reverse of circle and sphere input.
        Dim rad As ExprStr = cShapeTxt.arg(1)
        Dim hei As ExprStr = cShapeTxt.arg(0)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "V=`r^2^h"
        exp = "The volume of a cylinder is equal to the area of the base (#`r^2^#) times the height (#h#)."

        sl1.add(ins, exp)
        sl1.startPoly = "VAPPROX"

        ' Only a fractional radius gets parentheses here, whereas areaCircle also checks for roots
        ' and exponents.
        If rad.isFraction Then
            ins = "3.14*(" & rad.str & ")^+2^*" & hei.str
        Else
            ins = "3.14*" & rad.str & "^+2^*" & hei.str
        End If
        sl1.add(ins, "Substitute the values of the radius (#r=" & rad.str & "#), the height (#h=" & hei.str & "#), and an approximation of Pi (#3.14#) into the formula to find the volume of the cylinder.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function volumeCone() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        ' As in volumeCylinder, height is read from position 0 and radius from position 1.
        Dim rad As ExprStr = cShapeTxt.arg(1)
        Dim hei As ExprStr = cShapeTxt.arg(0)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "V=1/3*`r^2^h"
        exp = "The volume of a cone is equal to #1/3# times the area of the base (#`r^2^#) times the height (#h#)."

        sl1.add(ins, exp)
        sl1.startPoly = "VAPPROX"

        If rad.isFraction Then
            ins = "+1/3*3.14*(" & rad.str & ")^+2^*" & hei.str
        Else
            ' With r=3 and h=4 this builds "+1/3*3.14*3^+2^*4", which gives 37.68.
            ins = "+1/3*3.14*" & rad.str & "^+2^*" & hei.str
        End If
        sl1.add(ins, "Substitute the values of the radius (#r=" & rad.str & "#), the height (#h=" & hei.str & "#), and an approximation of Pi (#3.14#) into the formula to find the volume of the cone.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function volumePyramid() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        ' Width comes from position 0 and length from position 1. saPyramid instead reads height,
        ' length and width from positions 0, 1 and 2, so the same input is assigned differently in
        ' the two pyramid methods.
        Dim len As ExprStr = cShapeTxt.arg(1)
        Dim wid As ExprStr = cShapeTxt.arg(0)
        Dim hei As ExprStr = cShapeTxt.arg(2)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "V=1/3*lwh"
        exp = "The volume of a pyramid is equal to #1/3# times the area of the length (#l#) times the width (#w#) times the height (#h#)."

        sl1.add(ins, exp)
        sl1.startPoly = "V="

        ' With l=6, w=8 and h=4 this builds "+1/3*6*8*4", which gives 64.
        ins = "+1/3*" & len.str & "*" & wid.str & "*" & hei.str
        sl1.add(ins, "Substitute the values of the radius (#l=" & len.str & "#), the width (#w=" & wid.str & "#), and the height (#h=" & hei.str & "#) into the formula to find the volume of the pyramid.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function volumeSphere() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim rad As ExprStr = cShapeTxt.arg(0)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "V=4/3*`r^3^"
        exp = "The volume of a sphere is equal to #4/3# times Pi (#`#) times the radius (#r#) cubed."

        sl1.add(ins, exp)
        sl1.startPoly = "VAPPROX"

        If rad.isFraction Then
            ins = "+4/3*3.14*(" & rad.str & ")^+3^"
        Else
            ' With r=3 this builds "+4/3*3.14*3^+3^", which gives 113.04.
            ins = "+4/3*3.14*" & rad.str & "^+3^"
        End If
        sl1.add(ins, "Substitute the values of the radius (#r=" & rad.str & "#) and an approximation for Pi (#3.14#) into the formula to find the volume of the sphere.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function


    Function saCube() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim len As ExprStr = cShapeTxt.arg(0)
        Dim wid As ExprStr = cShapeTxt.arg(1)
        Dim hei As ExprStr = cShapeTxt.arg(2)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "SA=2lw+2lh+2wh"
        exp = "The surface area of a box is equal to the sum of the areas of each side of the box."

        sl1.add(ins, exp)
        sl1.startPoly = "SA="

        ' The leading integer 2 is concatenated as text. With l=2, w=3 and h=4 this builds
        ' "2*2*3+2*2*4+2*3*4", which gives 12+16+24=52.
        ins = 2 & "*" & len.str & "*" & wid.str & "+2*" & len.str & "*" & hei.str & "+2*" & wid.str & "*" & hei.str
        sl1.add(ins, "Substitute the values of the length (#l=" & len.str & "#), the width (#w=" & wid.str & "#), and the height (#h=" & hei.str & "#) into the formula.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function

    Function saCylinder() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim radius As ExprStr = cShapeTxt.arg(1)
        Dim height As ExprStr = cShapeTxt.arg(0)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "SA=2`r^2^+2`rh"
        exp = "The surface area of a cylinder is equal to the sum of the areas of the bases each having an area of #`r^2^#, plus the area of the side.  The area of the side is equal to the area of a rectangle with length #2`r# (the circumference of the base) times the height."

        sl1.add(ins, exp)
        sl1.startPoly = "SA="

        ' The radius is always parenthesised here, so no fraction check is needed. With r=3 and
        ' h=5 this builds "+2(3.14)(3)^2^+2(3.14)(3)(5)".
        ins = "+2(3.14)(" & radius.str & ")^2^+2(3.14)(" & radius.str & ")(" & height.str & ")"
        sl1.add(ins, "Substitute the values of the radius (#r=" & radius.str & "#), the height (#h=" & height.str & "#), and an approximation for #` (3.14)# into the formula.")
        sl1.merge(simplify(ins))
        Return sl1

    End Function

    Function saCone() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim radius As ExprStr = cShapeTxt.arg(1)
        Dim height As ExprStr = cShapeTxt.arg(0)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "SA=`r^2^+`r~(r^2^+h^2^)~"
        exp = "The surface area of a cone is equal to the area of the base plus the area of the cone."

        sl1.add(ins, exp)
        sl1.startPoly = "SA="

        ' The slant length is the root of r squared plus h squared. With r=3 and h=4 that root is
        ' 5, giving 3.14*9+3.14*3*5=28.26+47.1=75.36.
        ins = "+(3.14)(" & radius.str & ")^2^+3.14(" & radius.str & ")~((" & radius.str & ")^2^+(" & height.str & ")^2^)~"
        sl1.add(ins, "Substitute the values of the length (#r=" & radius.str & "#), the height (#h=" & height.str & "#), and an approximation for #` (3.14)# into the formula.")
        sl1.merge(simplify(ins))
        Return sl1

    End Function

    Function saPyramid() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        ' This method reads length from position 1, width from position 2 and height from position
        ' 0.
        Dim len As ExprStr = cShapeTxt.arg(1)
        Dim wid As ExprStr = cShapeTxt.arg(2)
        Dim hei As ExprStr = cShapeTxt.arg(0)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "SA=lw+s<S>l<s>l+s<S>w<s>w"
        exp = "The surface area of a pyramid is equal to the sum of the areas of each side of the pyramid.  The base of the pyramid has area #lw#, and #s<S>l<s># and #s<S>w<s># represent the slant height on the length and slant height on the width."

        sl1.add(ins, exp)
        sl1.startPoly = "SA="

        ' Each slant term is the root of half a base edge squared plus the height squared. With
        ' l=6, w=8 and h=4 this gives 48 plus root 32 times 6 plus 5*8.
        ins = len.str & "*" & wid.str & "+~((" & wid.str & "/2)^2^+(" & hei.str & ")^2^)~*" & len.str & "+~((" & len.str & "/2)^2^+(" & hei.str & ")^2^)~*" & wid.str
        sl1.add(ins, "Substitute the values of the length (#l=" & len.str & "#), the width (#w=" & wid.str & "#), and the height (#h=" & hei.str & "#) into the formula for surface area of a pyramid.")
        sl1.merge(simplify(ins))

        ' The exact simplified result stays in the steps, and one further decimal step is appended
        ' after startPoly switches to "SAAPPROX".
        sl1.startPoly = "SAAPPROX"

        ' Reads the last step as an equation, converts its right side to a decimal, and rounds it
        ' with Math.Round, which rounds midpoints to even. If gRoundVar is 2, the l=6, w=8, h=4
        ' case becomes 88+6*5.656854=121.941125, which rounds to 121.94. CDbl throws if the
        ' decimal text is not numeric.
        Dim dec As String = New EquationStr(sl1.last).rightSide.makeDecimalAndSimplify(False)
        sl1.add(CStr(Math.Round(CDbl(dec), gRoundVar)), "Calculate the approximate solution to #" & gRoundVar & "# decimal places.", 2)

        Return sl1
    End Function

    Function saSphere() As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim rad As ExprStr = cShapeTxt.arg(0)

        sl1.merge(checkInput)
        If sl1.problemComplete Then
            Return sl1
        End If

        Dim ins As String = ""
        Dim exp As String = ""

        ins = "SA=4`r^2^"
        exp = "The surface area of a sphere is equal to #4# times Pi (#`#) times the radius (#r#) squared."

        sl1.add(ins, exp)
        sl1.startPoly = "SAAPPROX"

        If rad.isFraction Then
            ' With r=1/2 this builds "+4*3.14*(1/2)^+2^", which gives 3.14.
            ins = "+4*3.14*(" & rad.str & ")^+2^"
        Else
            ins = "+4*3.14*" & rad.str & "^+2^"
        End If
        sl1.add(ins, "Substitute the values of the radius (#r=" & rad.str & "#) and an approximation for Pi (#3.14#) into the formula to find the surface area of the sphere.")
        sl1.merge(simplify(ins))
        Return sl1
    End Function


    ''' <summary>
    ''' Every shape method ends by merging this result, and saPyramid then appends its decimal step
    ''' after it. Each call builds a fresh PolyOper from the expression string, so no simplification
    ''' state carries over between calls.
    ''' </summary>
    Function simplify(ByVal ins As String) As StepHolder
        Dim sl1 As New StepHolder(Nothing)

        Dim so As New PolyOper(ins, probInfo)
        sl1.merge(so.simplify())
        Return sl1
    End Function

End Class
