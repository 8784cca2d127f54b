Partial Public Class SubjectData
    ''' <summary>
    ''' Fills the fields of the subject with the given id. False when id is not a subject.
    ''' </summary>
    ''' <remarks>
    ''' The table of the Algebra 2 subjects and of their parents ("1", "2", … "15"). Each line
    ''' gives: category (the findCategory token the subject is offered for; a comma list makes it
    ''' a chapter-menu-only topic), user screen (the text in the topic box; subjects doing the
    ''' same thing share it, so the box shows it once), solve method (the Problem function
    ''' solveTmp calls; "solve", "poly_div" and "syn_div" are the keys the code tests by name),
    ''' title, example style (a label of Example.generate), requirement and important keys.
    ''' </remarks>
    Private Function getSubjectData(ByVal id As String) As Boolean
        ' The id is matched as exact text, so a padded or zero-led id such as "01" falls to Case
        ' Else. Every matching case calls setSubject and then drops to the final Return True; the
        ' cases follow chapter order rather than numeric order.
        Select Case id
            'parents
            Case "1" : setSubject("equation", "Solve the equation", "solve", "Solving Equations", "linear_eq", "", "<default>", True)
            ' Ids "1", "2" and "3" are the only ones that pass isDefault True; every other case
            ' leaves it at setSubject's default of False.
            Case "2" : setSubject("polynomial", "Simplify", "simplifyIt", "Simplifying Expressions", "combine", "", "<default>", True)
            ' Unlike "1" and "2", this parent gives "inequality" as its important keys instead of
            ' "<default>", while sharing the solve method "solve" with "1".
            Case "3" : setSubject("inequality", "Solve the inequality", "solve", "Solving Inequalities", "linear_ineqxy", "", "inequality", True)
            ' Parents "7" to "15" pass an empty category and user screen, so no findCategory token
            ' offers them; they carry only a solve method, title and example. Ids "5", "9" and
            ' "14" have no case and return False, while "4" and "6" appear further down as
            ' ordinary subjects.
            Case "7" : setSubject("", "", "systemsSubstitution", "Systems of Equations", "systems")
            Case "8" : setSubject("", "", "pointsSlope", "Lines and Slopes", "point_two")
            Case "10" : setSubject("", "", "identifyConic", "Conic Sections", "circle")
            ' "11" and "15" both solve through "simplifyIt", the same method as parent "2", and
            ' differ only in title and example label.
            Case "11" : setSubject("", "", "simplifyIt", "Logarithms and Exponentials", "simplify_log")
            ' This parent shares its solve method, title and example with subject "450" below.
            Case "12" : setSubject("", "", "functionOperations", "Operations on Functions", "func_arith")
            Case "13" : setSubject("", "", "matrixOper", "Matrices", "matrix_add")
            Case "15" : setSubject("", "", "simplifyIt", "Complex Numbers", "complex_oper")
            'chapter 1 - Simplifying Polynomials
            Case "202" : setSubject("evaluate", "Evaluate", "evaluate", "Evaluating Polynomials", "evaluate", "", "evaluate")
            ' "203" keeps the category, user screen and example label of parent "2" but solves
            ' through "combine" instead of "simplifyIt".
            Case "203" : setSubject("polynomial", "Simplify", "combine", "Combining Like Terms", "combine", "", "like terms")
            Case "209" : setSubject("polynomial", "Simplify", "simplifyIt", "Adding and Subtracting Polynomials", "operations", "", "add;subtract")
            Case "210" : setSubject("multiply_polynomial", "Simplify", "multiplyIt", "Multiplying Polynomials", "foil", "", "multiply")
            ' "211", "23" and "24" all use the example label "poly_div". "211" and "23" also name
            ' "poly_div" as the solve method, a key the code tests by name, while "24" uses
            ' "syn_div".
            Case "211" : setSubject("expr", "Simplify", "poly_div", "Dividing Polynomials", "poly_div", "", "divide")
            ' "212" is the only subject in this table whose category is "list".
            Case "212" : setSubject("list", "Find the least common denominator", "findLCDList", "Least Common Denominator", "lcd_list", "", "lcd;least common denominator")
            Case "23" : setSubject("expr_poly", "Divide using long division", "poly_div", "Long Division of Polynomials", "poly_div", "", "long division")
            Case "24" : setSubject("linear_divisor", "Divide using synthetic division", "syn_div", "Synthetic Division", "poly_div", "", "synthetic division")
            Case "240" : setSubject("standard_polynomial", "Find the degree", "findDegree", "Degree of a Polynomial", "degree", "", "degree")
            Case "250" : setSubject("single_radical", "Write with a rational exponent", "convertToExponential", "Radicals as Rational Exponents", "root", "", "rational exponent;exponential form")
            ' The category here is a comma list, which per the remarks makes "251" a
            ' chapter-menu-only topic rather than one offered for a single findCategory token.
            Case "251" : setSubject("single_expr,polynomial", "Write in radical form", "convertToRadical", "Rational Exponents as Radicals", "exponent", "", "radical form")
            'chapter 2 - Factoring Polynomials
            Case "213" : setSubject("standard_polynomial", "Factor using any method", "factorAny", "Factoring Using Any Method", "fact_any", "", "factor")
            ' All eight factoring subjects share the user screen "Factor using any method", so the
            ' topic box lists that text once for the whole chapter, while each keeps its own solve
            ' method.
            Case "214" : setSubject("standard_polynomial", "Factor using any method", "factorGCF", "Factoring Out the Greatest Common Factor", "gcf", "", "greatest common factor;gcf")
            Case "215" : setSubject("standard_polynomial", "Factor using any method", "factorGrouping", "Factoring by Grouping", "grouping", "", "grouping")
            Case "216" : setSubject("standard_polynomial", "Factor using any method", "factorTrinomial", "Factoring Trinomials", "fact_tri", "", "trinomial")
            Case "217" : setSubject("standard_polynomial", "Factor using any method", "factorTriSq", "Factoring Perfect Square Trinomials", "tri_sq", "", "perfect square")
            Case "218" : setSubject("standard_polynomial", "Factor using any method", "sumOfCubes", "Factoring a Sum of Cubes", "sum_cubes", "", "sum of cubes")
            ' "219" and "220" both use "diffOfRoots" and differ only in title, example label and
            ' important keys.
            Case "219" : setSubject("standard_polynomial", "Factor using any method", "diffOfRoots", "Factoring a Difference of Cubes", "diff_cubes", "", "difference of cubes")
            Case "220" : setSubject("standard_polynomial", "Factor using any method", "diffOfRoots", "Factoring a Difference of Squares", "diff_squares", "", "difference of squares")
            'chapter 3 - Linear Equations
            Case "802" : setSubject("two_points", "Find the slope", "pointsSlope", "Slope of a Line Through Two Points", "point_two", "", "slope")
            ' "801" and "802" share the category "two_points" and the example "point_two" with
            ' parent "8", and differ in screen text and solve method.
            Case "801" : setSubject("two_points", "Find the equation of the line", "equationTwoPoints", "Equation of a Line Through Two Points", "point_two", "", "line,two points")
            Case "103" : setSubject("point_slope", "Find the equation in point-slope form", "pointSlope", "Point-Slope Form", "point_slope", "", "point slope;point-slope")
            ' The "(s)" in the important keys is kept as written, like "graph(ing)" and
            ' "logarithm(s),equation" further down.
            Case "109" : setSubject("yequals", "Find the intercepts", "findXY", "Finding the x- and y-Intercepts", "linear_eqxy", "", "intercept(s)")
            Case "808" : setSubject("line_point", "Find the parallel line through the point", "paraLinePoint", "Parallel Lines", "line_point", "", "parallel")
            Case "809" : setSubject("line_point", "Find the perpendicular line through the point", "perpLinePoint", "Perpendicular Lines", "line_point", "", "perpendicular")
            'chapter 4 - Absolute Value and Radical Expressions
            Case "204" : setSubject("polynomial", "Simplify", "simplifyIt", "Simplifying Absolute Value Expressions", "absval", "", "absolute value")
            ' Absolute value, radical and rational equations all go through "solve" with category
            ' "equation", like parent "1"; only the example label and keys tell them apart.
            Case "107" : setSubject("equation", "Solve the equation", "solve", "Absolute Value Equations", "abs_equation", "", "absolute value,equation")
            Case "205" : setSubject("single_radical", "Simplify", "simplifyIt", "Simplifying Radicals", "radical", "", "radical;square root")
            Case "206" : setSubject("single_radical", "Simplify", "simplifyIt", "Rationalizing the Denominator", "radical_denom", "", "rationalize")
            Case "110" : setSubject("equation", "Solve the equation", "solve", "Radical Equations", "radical_eq", "", "radical,equation")
            'chapter 5 - Rational Expressions and Equations
            Case "207" : setSubject("expr", "Simplify", "simplifyIt", "Simplifying Rational Expressions", "simp_rational", "", "rational expression")
            Case "221" : setSubject("polynomial", "Simplify", "simplifyIt", "Adding, Subtracting and Multiplying Rational Expressions", "add_rational", "", "rational expressions")
            Case "111" : setSubject("equation", "Solve the equation", "solve", "Rational Equations", "rational_eq", "", "rational,equation")
            Case "201" : setSubject("expr", "Find the domain", "findDomain", "Domain of a Rational Expression", "simp_rational", "", "domain")
            'chapter 6 - Systems of Equations
            Case "700" : setSubject("systems", "Solve by substitution", "systemsSubstitution", "Solving Systems by Substitution", "systems", "", "substitution")
            Case "701" : setSubject("systems", "Solve by elimination", "systemsAddition", "Solving Systems by Elimination", "systems", "", "elimination;addition")
            ' "702" is one of only four subjects with a requirement, here "linear_xy"; the others
            ' are "112", "102" and "100", each with "quadratic".
            Case "702" : setSubject("systems", "Solve by graphing", "systemsGraph", "Solving Systems by Graphing", "systems_xy", "linear_xy", "graph(ing)")
            Case "703" : setSubject("systems", "Solve using Cramer's rule", "systemsCramer", "Cramer's Rule", "systems", "", "cramer")
            ' "704" reuses the category, screen and solve method of "700"; only its title, example
            ' and keys differ.
            Case "704" : setSubject("systems", "Solve by substitution", "systemsSubstitution", "Dependent and Inconsistent Systems", "systems", "", "dependent;inconsistent")
            'chapter 7 - Quadratic Equations
            Case "112" : setSubject("quadratic", "Solve by completing the square", "completeTheSquare", "Solving by Completing the Square", "complete_sq", "quadratic", "completing the square")
            Case "102" : setSubject("quadratic", "Solve by factoring", "solveByFactoring", "Solving Quadratic Equations by Factoring", "solve_factoring", "quadratic", "factoring,equation")
            Case "100" : setSubject("quadratic", "Solve using the quadratic formula", "quadraticEq", "The Quadratic Formula", "quadratic_eq", "quadratic", "quadratic formula")
            ' "252" shares its important keys "complete the square" wording with the screen of
            ' "112" but has its own category "binomial" and solve method.
            Case "252" : setSubject("binomial", "Complete the square", "perfectTrinomial", "Perfect Square Trinomials", "binomial", "", "complete the square")
            'chapter 8 - Inequalities
            Case "303" : setSubject("inequality", "Solve the inequality", "solve", "Linear Inequalities", "linear_ineqxy", "", "linear,inequality")
            Case "301" : setSubject("inequality", "Solve the inequality", "solve", "Quadratic Inequalities", "quadratic_ineq", "", "quadratic,inequality")
            Case "302" : setSubject("inequality", "Solve the inequality", "solve", "Rational Inequalities", "rational_ineq", "", "rational,inequality")
            ' Compound inequalities have a category of their own, "multi_ineq", rather than
            ' "inequality" like "301" to "303".
            Case "6" : setSubject("multi_ineq", "Solve the compound inequality", "multiIneq", "Compound Inequalities", "multi_ineq", "", "compound inequality")
            'chapter 9 - Functions
            Case "4" : setSubject("function", "Simplify the function", "solveFunc", "Functions", "function", "", "function")
            ' "400" and "405" share the example label "quad_function" but solve through different
            ' methods.
            Case "400" : setSubject("function", "Find the domain", "functionDomain", "Domain of a Function", "quad_function", "", "domain,function")
            Case "405" : setSubject("function", "Find the range", "functionRange", "Range of a Function", "quad_function", "", "range")
            Case "402" : setSubject("evaluate_function", "Evaluate the function", "evaluateFunction", "Evaluating Functions", "eval_function", "", "evaluate,function")
            Case "420" : setSubject("function", "Find the inverse function", "inverseFunction", "Inverse Functions", "function", "", "inverse,function")
            ' "450", "1201", "1202" and "435" all use the category "func_oper", the same screen
            ' and "functionOperations"; only title, example and keys separate them.
            Case "450" : setSubject("func_oper", "Perform the function operation", "functionOperations", "Operations on Functions", "func_arith", "", "functions")
            Case "1201" : setSubject("func_oper", "Perform the function operation", "functionOperations", "Composite Functions at a Point", "composite", "", "composite")
            Case "1202" : setSubject("func_oper", "Perform the function operation", "functionOperations", "Composition of Functions", "composite", "", "composition")
            Case "435" : setSubject("func_oper", "Perform the function operation", "functionOperations", "Evaluating Composite Functions", "composite", "", "composite,evaluate")
            'chapter 10 - Complex Numbers
            Case "1500" : setSubject("complex_number", "Simplify", "simplifyIt", "Operations with Complex Numbers", "complex_oper", "", "complex")
            ' Both complex-number subjects solve through "simplifyIt", as parent "15" does, with
            ' category "complex_number".
            Case "1501" : setSubject("complex_number", "Simplify", "simplifyIt", "Dividing Complex Numbers", "complex_rational", "", "complex,divide")
            'chapter 11 - Logarithmic and Exponential Expressions
            Case "1100" : setSubject("log", "Simplify", "simplifyIt", "Evaluating Logarithms", "simplify_log", "", "logarithm")
            Case "1101" : setSubject("log", "Expand the logarithm", "expand", "Expanding Logarithms", "expand_log", "", "expand")
            Case "1102" : setSubject("log_equation", "Solve the equation", "solve", "Logarithmic Equations", "log_equation", "", "logarithm(s),equation")
            Case "1103" : setSubject("polynomial", "Simplify", "simplifyIt", "Simplifying Exponential Expressions", "exp_expr", "", "exponential")
            Case "1104" : setSubject("exp_equation", "Solve the equation", "solve", "Exponential Equations", "exp_equation", "", "exponential,equation")
            ' "1106" shares its category and example with "1102" but converts instead of solving;
            ' "1107" mirrors this for "1104".
            Case "1106" : setSubject("log_equation", "Convert to exponential form", "convertToExp", "Logarithmic to Exponential Form", "log_equation", "", "exponential form")
            Case "1107" : setSubject("exp_equation", "Convert to logarithmic form", "convertToLog", "Exponential to Logarithmic Form", "exp_equation", "", "logarithmic form")
            'chapter 12 - Matrix Operations
            Case "1301" : setSubject("matrix_oper", "Perform the matrix operation", "matrixOper", "Adding and Subtracting Matrices", "matrix_add", "", "matrices")
            Case "1302" : setSubject("matrix_oper", "Perform the matrix operation", "matrixOper", "Multiplying Matrices", "matrix_mult", "", "multiply,matrices")
            ' "1303" and "1304" use the category "sq_matrix" and the example "matrix_2x2", while
            ' "1308" and "1309" use the broader category "matrix".
            Case "1303" : setSubject("sq_matrix", "Find the determinant", "determinant", "Determinants", "matrix_2x2", "", "determinant")
            Case "1304" : setSubject("sq_matrix", "Find the inverse matrix", "matrixInverse", "Inverse of a Matrix", "matrix_2x2", "", "inverse,matrix")
            Case "1308" : setSubject("matrix", "Find the reduced row echelon form", "matrixEchelon", "Row Echelon Form", "matrix_3x3", "", "echelon")
            Case "1309" : setSubject("matrix", "Find the transpose", "matrixTranspose", "Transpose of a Matrix", "matrix_2x2", "", "transpose")
            Case "1310" : setSubject("systems", "Solve using Gauss-Jordan elimination", "gaussJordan", "Gauss-Jordan Elimination", "systems", "", "gauss")
            ' "1311" uses the same category, screen and solve method as "703" in the systems
            ' chapter.
            Case "1311" : setSubject("systems", "Solve using Cramer's rule", "systemsCramer", "Cramer's Rule with Determinants", "systems", "", "cramer,determinant(s)")
            Case "1312" : setSubject("matrix_oper", "Perform the matrix operation", "matrixOper", "Scalar Multiplication of Matrices", "matrix_scalar", "", "scalar")
            'chapter 13 - Conic Sections
            Case "1001" : setSubject("conic", "Identify the conic section", "identifyConic", "Parabolas", "parabola", "", "parabola")
            ' All four conic subjects share the category, the screen and "identifyConic" with
            ' parent "10"; "1003" also shares its example "circle".
            Case "1002" : setSubject("conic", "Identify the conic section", "identifyConic", "Ellipses", "ellipse", "", "ellipse")
            Case "1003" : setSubject("conic", "Identify the conic section", "identifyConic", "Circles", "circle", "", "circle")
            Case "1004" : setSubject("conic", "Identify the conic section", "identifyConic", "Hyperbolas", "hyperbola", "", "hyperbola")
            ' No setSubject call happens on this path, so the fields keep the values of whichever
            ' subject was loaded last.
            Case Else
                Return False
        End Select
        ' Only reached after one of the cases above has filled every field through setSubject.
        Return True
    End Function

    ''' <summary>
    ''' Sets every field of one subject, so nothing is left from the subject loaded before.
    ''' </summary>
    Private Sub setSubject(ByVal category As String, ByVal userScreen As String, ByVal solveMethod As String, _
                           ByVal title As String, ByVal example As String, Optional ByVal requirement As String = "", _
                           Optional ByVal importantKeys As String = "", Optional ByVal isDefault As Boolean = False)
        _category = category
        _user_screen = userScreen
        ' No argument feeds the second user screen, so it is always cleared to "" for every
        ' subject of this table.
        _user_screen2 = ""
        _solve_method = solveMethod
        ' The title argument is stored in _practice_test.
        _practice_test = title
        _example = example
        ' Every subject loaded from this table gets the program name "alg2".
        _progName = "alg2"
        _subjRequirement = requirement
        _importantKeys = importantKeys
        ' _keyword, _minimum and _mustHave have no parameters and are always reset to "".
        _keyword = ""
        _minimum = ""
        _mustHave = ""
        ' True only for ids "1", "2" and "3".
        _default = isDefault
        ' A new list is made on each call, so a list obtained from an earlier subject is not
        ' cleared or reused by the next one.
        _alternateTitle = New ArrayList
        _forceChoice = ""
        _graphExample = ""
        ' Each subject starts with priority 0; no case here passes another value.
        _priority = 0
        ' Cleared like the other fields without parameters, so a value left by a subject loaded
        ' from elsewhere does not carry over.
        _eliminate = ""
    End Sub
End Class
