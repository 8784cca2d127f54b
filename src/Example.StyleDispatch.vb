' Builds one generated problem as text from the current example style. Each call first runs
' defaults() and replaces the three tracking lists with empty ones, so nothing recorded in one
' call carries into the next. It then matches _subj.exampleStyle against a long set of string
' labels and stores the output of the single helper that label selects. Several labels share one
' helper and differ only in the literal flags, letters or operator they pass. Outside drawing
' mode, non-empty output is tidied in a fixed order: leading asterisks, "_+", unit coefficients
' before a, b, c, x, y and z, and every "@" and "&" are removed. The result then goes through
' MathString and changeToInputFormat.
Option Explicit On

Imports System.Collections

Partial Public Class Example

#Region "Instances"
    'Overview of Example Obj:
    '1. An Exhastive collection of values for generation
    '2. An Input for generation that specifies the type of Example
    '3. A generated example based on user input via 'generate()'
#End Region

#Region "Methods"
    'Here is the Output for generation based on local values

    Public Function generate() As String

        ' Starting from "" means a style label that matches no Case, or a Case that assigns
        ' nothing, reaches the end as an empty string. The clean-up block below then skips it
        ' entirely, so generate returns "".
        Dim tempCB As String = ""
        ' defaults() runs before the three lists are recreated and before any helper is
        ' dispatched. Whatever it sets is therefore in place when the chosen helper runs, but any
        ' of these three list fields it assigns is overwritten by the New ArrayList lines that
        ' follow.
        defaults()
        'Objects required for ensuring different types do not repeat during generation
        usedTypes = New ArrayList
        ' Each of the three lists becomes a fresh empty ArrayList on every call, before the Select
        ' Case. Entries added while one example is generated never reach the next call to
        ' generate, and the dispatched helper always starts with them empty.
        _maxForAllowedTypes = New ArrayList  'List Current Use of Max Types Allowed
        _allowedTypes = New ArrayList

        ' The style is matched as a plain string label. Visual Basic runs only the first Case
        ' whose label matches and never falls through into the next Case, so a call produces at
        ' most one helper's output. A style not listed leaves tempCB as "".
        Select Case _subj.exampleStyle
            '*************************
            '*****Standard Deviation
            '*************************
            Case "std_error_mean" 'Sx=0.42/sqrt(18)=0.0990 Stats

                '*************************
            Case "prob_add_mult"
                tempCB = probAB()
                '*************************
            Case "present_value"
                tempCB = pv()
                '*************************
            Case "future_value"  'Future Value Interest  
                tempCB = prt()
                '*************************
            Case "distribution"
                tempCB = distrib()
                '*************************
            Case "sigma_n"
                tempCB = sigman()
                '*************************
            Case "prob_norm_dist"
                tempCB = areaDist()
                '*************************
            Case "mean_stddev_val"
                tempCB = usx()
                '*************************
            Case "critical_t"
                tempCB = criticalt()
                '*************************
            Case "approx_binomial_normal"
                tempCB = approxBinomial()
                '*************************
            Case "find_zscore"
                ' This style needs no helper. Rnd() yields a Single that is at least 0 and below
                ' 1, and Math.Round keeps four decimals, e.g. 0.73519 becomes 0.7352. The number
                ' is stored in tempCB as its string form, so the output is just that number.
                tempCB = Math.Round(Rnd(), 4)
                '*************************
            Case "claim_mean"
                ' The three claim styles share claimMean and differ only in the two flags. This
                ' style passes False and False, claim_mean_two passes True and False, and
                ' claim_mean_small passes True and True.
                tempCB = claimMean(False, False)
                '*************************
            Case "claim_mean_two"
                tempCB = claimMean(True, False)
                '*************************
            Case "claim_mean_small"
                tempCB = claimMean(True, True)
                '*************************
            Case "t_value_conf"
                tempCB = tvalueConf()
                '*************************
            Case "table"
                tempCB = table()
                '*************************
            Case "max_error_estimate"
                ' max_error_estimate and max_error_estimate_small share maxError. This style
                ' passes False and the small variant passes True.
                tempCB = maxError(False)
                '*************************
            Case "sample_size"
                tempCB = sampleSize()
                '*************************
            Case "max_error_estimate_small"
                ' The True counterpart of max_error_estimate above.
                tempCB = maxError(True)

                '*************************
            Case "linear_eq"
                ' linear_eqxy further down makes this same linearEquation(True) call, so both
                ' labels lead to the same helper with the same argument.
                tempCB = linearEquation(True)
                '*************************
            Case "poly_molecule"
                ' getMolecule serves two labels: it gets True here for poly_molecule and False for
                ' molecule.
                tempCB = getMolecule(True)
                '*************************
            Case "mass_percent"
                tempCB = massPercent()
                '*************************
            Case "pvt"
                tempCB = pvt()
                '*************************
            Case "ion"
                tempCB = ion()
                '*************************
            Case "strong_base_ph"
                ' The four pH styles share acidEx. Reading the labels, the first flag is True for
                ' the strong styles and False for the weak ones. The second flag is True for acids
                ' and False for bases, e.g. weak_acid_ph passes False, True and strong_base_ph
                ' passes True, False.
                tempCB = acidEx(True, False)
                '*************************
            Case "strong_acid_ph"
                tempCB = acidEx(True, True) 'pH
                '*************************
            Case "weak_base_ph"
                tempCB = acidEx(False, False)
                '*************************
            Case "weak_acid_ph"
                tempCB = acidEx(False, True)
                '*************************
            Case "warm_water"
                tempCB = warmWater()

                '*************************
            Case "chem_equation"
                tempCB = chemEquation()
                '*************************
            Case "chem_equation_water"
                tempCB = chemEquationWater()
                '*************************
            Case "chem_equation_burn"
                tempCB = chemEquationBurn()
                '*************************
            Case "chem_equation_decomp"
                tempCB = chemEquationDecomp()

                '*************************
            Case "element"
                tempCB = getElement()
            Case "find_partial"
                tempCB = dalton()
                '*************************
            Case "concentration"
                tempCB = concentration()
            Case "mass_of_solute"
                ' In this dispatch massOfSolute is reached only from this label, and always with
                ' False.
                tempCB = massOfSolute(False)
            Case "moles_of_solute"
                tempCB = molesOfSolute()
                '*************************
            Case "specific_heat"
                tempCB = specificHeat()
            Case "mass_req_heat"
                tempCB = massReqHeat()
                '*************************
            Case "molecule"
                ' The False counterpart of poly_molecule's getMolecule(True).
                tempCB = getMolecule(False)
            Case "molecule_weight"
                tempCB = molecWeight()
            Case "find_volume_given_mass"
                ' The four stoichiometry styles share stoich. From the labels, the first flag is
                ' True when the unknown is a mass and False when it is a volume. The second flag
                ' is True when the given quantity is a mass and False when it is a volume, e.g.
                ' find_mass_given_volume passes True, False.
                tempCB = stoich(False, True)  'Volume @ STP
            Case "find_volume_given_volume"
                tempCB = stoich(False, False)  'Volume @ STP
            Case "find_mass_given_mass"
                tempCB = stoich(True, True)  'Mass given Mass
            Case "find_mass_given_volume"
                tempCB = stoich(True, False)  'Mass given Volume @ STP
                '*************************
            Case "stats_seq"
                tempCB = statsSeq()
                '*************************
            Case "trig_eq_interval"
                tempCB = trigEqInterval()
                '*************************
            Case "linear_eqxy"
                ' Makes the same linearEquation(True) call as linear_eq.
                tempCB = linearEquation(True)
            Case "quadratic_eq"
                tempCB = quadraticEquation()
            Case "solve_factoring"
                tempCB = solveFactoring()
                '*************************
            Case "abs_equation"
                tempCB = absEquation()
                '*************************
            Case "linear_ineqxy"
                tempCB = linearInequality()
            Case "quadratic_ineq"
                tempCB = quadraticIneq()
            Case "complete_sq"
                tempCB = completeSq()
                '*************************
            Case "radical_eq"
                tempCB = radicalEquation()
                '*************************
            Case "rational_ineq"
                tempCB = rationalIneq()

                '*************************
                '*****Rectangular Points
                '*************************
            Case "point" 'Point ex:A(-3,4)
                tempCB = point()
            Case "point_two"
                ' twoPoints also serves the two_points label further down with the same
                ' argument-free call.
                tempCB = twoPoints()
            Case "line_segment"
                tempCB = lineSegment()
            Case "point_slope"
                tempCB = pointSlope()
                '*************************
                '*****Rational Equations/Polynomials
                '*************************
            Case "rational_eq"
                tempCB = rationalEquation()
            Case "foil"
                tempCB = multiplyFOIL()
            Case "root"
                tempCB = calcRoots()
            Case "add_rational"
                ' The add, subtract and multiply rational styles share rationalOperNew and pass
                ' their operator as a one-character string. The plain rational label below uses
                ' rationalOper, which takes no argument.
                tempCB = rationalOperNew("+")
            Case "subtract_rational"
                tempCB = rationalOperNew("-")
            Case "multiply_rational"
                tempCB = rationalOperNew("*")
            Case "rational"
                tempCB = rationalOper()
                '*************************
                '*****Factoring
                '*************************
            Case "simp_rational"
                ' simpRational is called with False in this style.
                tempCB = simpRational(False)
            Case "diff_cubes"
                tempCB = diffCubes()
            Case "diff_squares"
                tempCB = diffSquares()
            Case "sum_cubes"
                tempCB = sumCubes()
            Case "gcf"
                tempCB = factGCF()
            Case "tri_sq"
                tempCB = triSquare()
            Case "grouping"
                tempCB = factGrouping()
            Case "fact_any"
                tempCB = factAny()
            Case "fact_tri"
                tempCB = factTrinomial()
                '*************************
                '*****Simplifying with Radicals
                '*************************
            Case "radical_denom"
                tempCB = radicalDenom()
            Case "radical"
                tempCB = simpRadical() 'sqrt(18)=3*sqrt(2) (removing perfect squares)
                '*************************
                '*****Systems
                '*************************
            Case "systems"
                tempCB = systems()
                '*************************
            Case "systems_xy"
                tempCB = systemsXY()
            Case "systems_parallel"
                tempCB = systemsParallel() 'deals with ||lines
            Case "systems_perp"
                tempCB = systemsPerp() 'deals with i.lines
                '*************************
                '*****Polynomial
                '*************************
            Case "poly"   'automatically chooses whether to solve for A or B in form Ax +/- B (x=few decimals minus denom)
                ' polynomial is called with False here; poly_div uses polyDivision rather than
                ' this helper.
                tempCB = polynomial(False)
            Case "poly_div"   'automatically chooses whether to solve for A or B in form Ax +/- B (x=few decimals minus denom) 
                tempCB = polyDivision()
            Case "absval"
                tempCB = simpleABS() 'solve for A in form ||Ax +/- B| +/- C| +/- D| (x=few decimals minus denom)
            Case "degree"
                tempCB = finddegree()
            Case "operations"
                tempCB = polynomialOper()
                '*************************
                '*****Exponent
                '*************************
            Case "negexp"
                tempCB = negExp()

                '*************************
                '*****Compound Inequality
                '*************************
            Case "multi_ineq"
                tempCB = intervalIneq()
                '*************************
                '*****Functions
                '*************************
            Case "function"
                tempCB = createFunction() 'provides answer/input to find output
            Case "quad_function"
                tempCB = quadraticFunction()
            Case "eval_function"
                tempCB = evalFunction()
                '*************************
                '*****LCD
                '*************************
            Case "gcf_list"
                tempCB = listGCF()
            Case "lcd_list"
                tempCB = listLCD()
            Case "lcm_list"
                tempCB = listLCM() 'No Exponents

            Case "basic_oper"
                tempCB = basicOper() 'deals with ops and variables
            Case "exponent"
                tempCB = exponent() 'x^4*x^3-2x^4/x*(3x-2x)^2  'deals with ops and variables
            Case "distributive"
                tempCB = distribProp() '3(2-4x) 'deals with variables
            Case "combine"
                tempCB = combineLike() '3x^2-4x+10
            Case "evaluate"
                tempCB = evaluate()
            Case "complex_oper"
                tempCB = complexoper()

                '*************************
                '*****Complex Rational
                '*************************
            Case "complex_rational"
                tempCB = complexRational()

                '*************************
                '*****Logarithm
                '*************************
            Case "simplify_log"
                tempCB = simplifyLog() 'log3(28) w/o calculator
            Case "expand_log"
                tempCB = expandLog()
            Case "log_equation"
                tempCB = logEquation()
            Case "exp_equation"
                tempCB = expEquation()
            Case "exp_expr"
                tempCB = expExpr()

                '*************************
                '*****Matrices
                '*************************
            Case "matrix_add"
                tempCB = matrixAdd()
            Case "matrix_sub"
                tempCB = matrixSub()
            Case "matrix_mult"
                tempCB = matrixMult()
            Case "matrix_scalar"
                tempCB = matrixScalar()

                '*************************
                '*****Rectangular Coordinate
                '*************************
            Case "parabola"
                tempCB = parabola()
            Case "ellipse"
                tempCB = ellipse()
            Case "circle"
                tempCB = circle()
            Case "hyperbola"
                tempCB = hyperbola()

                '*************************
                '*****Limits
                '*************************
            Case "limit"
                ' limit and limit_infinity share one helper and differ only in this flag: False
                ' here and True for the infinity style.
                tempCB = limit(False)
            Case "limit_infinity"
                ' The True counterpart of the limit style.
                tempCB = limit(True)
            Case "derivative"
                tempCB = derivative()

                '*************************
                '*****Sequences
                '*************************
            Case "arith_seq"
                ' sequence takes True for the arithmetic style and False for the geometric one,
                ' per the two labels.
                tempCB = sequence(True)
            Case "geom_seq"
                tempCB = sequence(False)
            Case "rand_seq"
                tempCB = randSequence()
            Case "series"
                tempCB = series()

                '*************************
                '*****Polar Functions
                '*************************
            Case "polar_circle"
                tempCB = polarCircle()
            Case "polar_limacon"
                tempCB = limacon()
            Case "polar_cardiod"
                tempCB = cardiod()
            Case "polar_rose"
                tempCB = rose()

                '*************************
                '*****Radians/Degrees
                '*************************
            Case "rad_to_deg"
                tempCB = radToDeg()
            Case "deg_to_rad"
                ' deg_to_rad passes False with 360. complement and supplement pass True with 85
                ' and 170 respectively, so that number is the only thing separating those two
                ' styles.
                tempCB = degToRad(False, 360)
            Case "complement"
                tempCB = degToRad(True, 85)
            Case "supplement"
                tempCB = degToRad(True, 170)

                '*************************
                '*****Functions
                '*************************
            Case "trig_function"
                ' trigFunction is called with both flags False in this style.
                tempCB = trigFunction(False, False)
            Case "diffq_function"
                tempCB = diffQuotient()
            Case "other_trig_function"
                tempCB = otherTrigFunction() 'cotx,tanx,secx,cscx

                '*************************
                '*****Trigonometry
                '*************************
                '*****Trig Value
                '*************************
            Case "trig_simp"
                ' Makes the same setupIdentities call as simp_trig further down.
                tempCB = setupIdentities()
            Case "func_arith"
                tempCB = funcArithmetic()
            Case "composite"
                tempCB = composite()
            Case "rt_triangle"
                tempCB = rightTriangle() 'trig functions using the rt triangle

                '*************************
                '*****Double/Triple Angle Formula
                '*************************
            Case "double_angle_formula"
                ' doubleAngle and tripleAngle are both called with False in these styles.
                tempCB = doubleAngle(False)
            Case "triple_angle_formula"
                tempCB = tripleAngle(False)
                '*************************
                '*****Absolute Value Eq/Inequality/Polynomial/Quad Ineq
                '*************************
            Case "solve_addsub"
                tempCB = eqAddSub() '4x+5=13 'solve for root
            Case "solve_muldiv"
                tempCB = eqMultDiv() '3x-4=8 'solve for root
            Case "linear_eq_onevar"
                tempCB = linearOneVar() 'x-2=sqrt(2x-4) 'solve for root w/o restriction
            Case "linear_ineqxy_onevar"
                tempCB = linearIneqOneVar() 'solve single variable

                '*************************
                '*****Simplify with Fractions
                '*************************
            Case "add_fractions"
                ' The four fraction styles share fractionOper and pass the operator as a
                ' one-character string. Addition, subtraction and multiplication pass their usual
                ' signs, while division is requested with "{" rather than a slash.
                tempCB = fractionOper("+")
            Case "sub_fractions"
                tempCB = fractionOper("-")
            Case "mult_fractions"
                tempCB = fractionOper("*")
            Case "div_fractions"
                tempCB = fractionOper("{") 'divides fractions
                '*************************
                '*****Ratio and Proportion
                '*************************
            Case "ratio"
                tempCB = ratio()
            Case "ratio_eq"
                tempCB = ratioEq()
            Case "expanded"
                tempCB = expanded()

                '*************************
                '*****Prime Factorization
                '*************************
            Case "prime_fact"
                tempCB = primeFact()

                '*************************
                '*****Complex Zeros
                '*************************
            Case "complex_number"
                tempCB = complexNumber()

                '*************************
                'Inverse Trig Functions
                '*************************
            Case "find_angle_given_angle"
                tempCB = findAngleGivenAngle()
            Case "find_length_two_sides"
                tempCB = findLengthTwoSides()
                '*************************
                'Simplifying with Trigonometric Identities
                '*************************
            Case "simp_trig"
                tempCB = setupIdentities()
            Case "verify_trig"
                tempCB = setupVerifyIdentities() 'verify that the LHS=RHS using identities
            Case "simp_trig_phy"
                tempCB = simpPhyIden() 'deals with the quotient, pythagorean, reciprocal ID
            Case "simp_trig_sincos"
                tempCB = simpTrigSinCos() 'deals with the sum and difference formulas
            Case "simp_trig_inv"
                tempCB = simpTrigInv()
            Case "trig_eq_sincos"
                tempCB = trigEqSinCos() 'deals with the sum and difference formulas

                '*************************
                'VECTORS
                '*************************
            Case "vector_arith"
                tempCB = vectorArith() 'add and subtract
            Case "vector_dot"
                tempCB = vectorDot() 'Dot Products
                '*************************
                'COMPLEX LETTERS
                '*************************
            Case "complex_trig_eq"
                tempCB = complexTrigEq()
                '*************************
                'find the slope given two points
                '*************************
            Case "two_points"
                ' Makes the same twoPoints call as point_two.
                tempCB = twoPoints()
                '*************************
                'Partial Fractions
                '*************************
            Case "partial_fractions"  'ex: 4/x*(x-4)=A/x-4+B/4
                tempCB = partialFractions()

                '*************************
                'Calculus Derivatives
                '*************************
            Case "product_rule"
                tempCB = productRule()
            Case "quotient_rule"
                tempCB = quotientRule()
            Case "chain_rule"
                tempCB = chainRule()
            Case "trig_deriv"
                tempCB = trigDeriv()
            Case "log_deriv"
                tempCB = logDeriv()
            Case "exp_deriv"
                tempCB = expDeriv()
            Case "implicit"
                tempCB = implicit()

                '*************************
                'Calculus Integrals
                '*************************
            Case "lhospital"
                tempCB = lhospital()
            Case "local_minmax"
                tempCB = localMinMax()
            Case "def_integral"
                tempCB = definiteIntegral()
            Case "indef_integral"
                tempCB = integral()
            Case "sub_integral"
                tempCB = subIntegral()
            Case "area_curves"
                tempCB = areaCurves()
            Case "avg_val"
                tempCB = avgVal()
                '*************************
                'MISCELLANEOUS
                '*************************
            Case "find_trigs"
                tempCB = findTrigs()
            Case "rounding"
                tempCB = decimalNum()
            Case "g_to_kg", "g_to_lb", "g_to_oz"
                ' Each unit label group makes one call with the source unit and a flag. The target
                ' unit named in the label is not among the arguments, so labels in one group, such
                ' as g_to_kg and g_to_oz, make the identical call.
                tempCB = units("g", True) 'bigger
            Case "ft_to_yds", "ft_to_in", "ft_to_m"
                ' The flag follows the trailing comments: True where the target is marked bigger
                ' and False where it is marked smaller. For example, ft_to_mi passes True while
                ' the other ft conversions pass False.
                tempCB = units("ft", False) 'smaller
            Case "ft_to_mi"
                tempCB = units("ft", True) 'bigger
            Case "in_to_yds", "in_to_ft", "in_to_m"
                tempCB = units("in", False) 'smaller
            Case "in_to_mi"
                tempCB = units("in", True) 'bigger
            Case "mi_to_yds", "mi_to_ft", "mi_to_km"
                tempCB = units("mi", False) 'smaller
            Case "km_to_mi", "km_to_m"
                tempCB = units("km", False) 'smaller
            Case "m_to_ft", "m_to_in"
                tempCB = units("m", False) 'smaller
            Case "oz_to_g", "oz_to_lbs", "oz_to_tons"
                tempCB = units("oz", True) 'bigger
            Case "lbs_to_g", "lbs_to_oz", "lbs_to_tons"
                tempCB = units("lbs", True) 'bigger
            Case "yds_to_ft", "yds_to_in", "yds_to_m"
                tempCB = units("yds", False) 'smaller
            Case "yds_to_mi"
                tempCB = units("yds", True) 'bigger
            ' The two temperature styles pass False, with "c" or "f" as the source.
            Case "c_to_f"
                tempCB = units("c", False)
            Case "f_to_c"
                tempCB = units("f", False)
                '*************************
            Case "area_rect"
                ' areaVolume takes a measure letter, a shape letter, an integer and a flag. The
                ' styles up to area_trapezoid pass "A" as the measure letter. Only the square
                ' styles pass True as the flag.
                tempCB = areaVolume("A", "R", 2, False)
            Case "perim_rect"
                tempCB = areaVolume("A", "R", 2, False)
            Case "area_square"
                tempCB = areaVolume("A", "R", 2, True)
            Case "perim_square"
                tempCB = areaVolume("A", "R", 2, True)
            Case "area_circle"
                tempCB = areaVolume("A", "C", 1, False)
            Case "circum_circle"
                tempCB = areaVolume("A", "C", 1, False)
            Case "area_triangle"
                tempCB = areaVolume("A", "T", 2, False)
            Case "area_parallelogram"
                tempCB = areaVolume("A", "P", 2, False)
            Case "area_trapezoid"
                ' The trapezoid style passes 3 where the other "A" styles pass 1 or 2.
                tempCB = areaVolume("A", "Z", 3, False)
            Case "volume_cube"
                ' The volume styles pass "V". Their shape letters are B, C, O, P and S, and C and
                ' P also appear with "A" in the area styles, so the measure letter is what tells
                ' those pairs apart.
                tempCB = areaVolume("V", "B", 3, False)
            Case "volume_cylinder"
                tempCB = areaVolume("V", "C", 2, False)
            Case "volume_cone"
                tempCB = areaVolume("V", "O", 2, False)
            Case "volume_pyramid"
                tempCB = areaVolume("V", "P", 3, False)
            Case "volume_sphere"
                tempCB = areaVolume("V", "S", 1, False)
            Case "percent"
                tempCB = percent()
            Case "solve_dec"
                tempCB = equationDecimal()
            Case "prime_composite"
                ' The argument scales with complexity, e.g. complexity 3 passes 60 to getRand. The
                ' result is stored as text like the other branches.
                tempCB = getRand(20 * complexity)
            Case "simplify_fractions"
                tempCB = simplifyFractions()
            Case "long_addition"
                tempCB = addition()
            Case "long_subtraction"
                tempCB = subtraction()
            Case "long_multiplication"
                tempCB = multiplication()
            Case "long_division"
                tempCB = division()

            Case "piecewise"
                tempCB = piecewiseFunc()

                '*************************
                'GEOMETRY PROOFS
                '*************************
            Case "prove_perpendicular"
                tempCB = provePerpendicular()
            Case "vertical_angles"
                tempCB = verticalAngles()
            Case "comp_angles"
                tempCB = compAngles()
            Case "supp_angles"
                tempCB = suppAngles()
            Case "using_perp"
                tempCB = usingPerpAngles()
            Case "alt_int"
                tempCB = altIntAngles()
            Case "alt_ext"
                tempCB = altExtAngles()
            Case "corr_angles"
                tempCB = corrAngles()
            Case "prove_parallel"
                tempCB = proveParallel()
            Case "prove_perpendicular"
                tempCB = provePerpendicular()
            Case "segment_bisector"
                tempCB = segmentBisector()
            Case "tri_isosceles"
                tempCB = isoscelesTri() 'easy--- A is congruent to B if the measure of a is equal to measure of B
            Case "tri_equilateral"
                tempCB = triangleEq() 'easy--- A is congruent to B if the measure of a is equal to measure of B
            Case "tri_median"
                tempCB = triangleMedian() 'geo
            Case "tri_sss"
                tempCB = triSSS()
            Case "tri_sas"
                tempCB = triSAS()
            Case "tri_asa"
                tempCB = triASA()
            Case "tri_aas"
                tempCB = triAAS()
            Case "tri_aa"
                tempCB = triAA()
            Case "tri_phy"
                tempCB = trianglePhy() 'prove pythagorean theorem
            Case "para_prop"
                tempCB = paraProp() 'parallelogram
            Case "trap_prop"
                tempCB = trapProp() 'trapezoid
            Case "rho_prop"
                tempCB = rhoProp() ' rhombus
            Case "rect_prop"
                tempCB = rectProp() ' rectangle
            Case "sq_prop"
                tempCB = sqProp()  'square
            Case "prove_para"
                tempCB = provePara() 'parallelogram
            Case "prove_trap"
                tempCB = proveTrap() 'trapezoid
            Case "prove_rho"
                tempCB = proveRho() ' rhombus
            Case "prove_rect"
                tempCB = proveRect() ' rectangle
            Case "prove_sq"
                tempCB = proveSq()  'square
            Case "circle_cong"
                tempCB = proveCirCong()
            Case "circle_radius"
                tempCB = proveCirRadius() 'rad, diam, circumf
            Case "circle_chords"
                tempCB = proveCirChords()
            Case "circle_tan"
                tempCB = proveCirTan() ' tangent lines
            Case "ang_bis"
                tempCB = angleBisector()
            Case "rpm_to_rad"
                tempCB = rpmToRad()
            Case "matrix_linalg"

                tempCB = matrixLinalg()
            Case "matrix_2x2"
                ' The text from createMatrix is wrapped as "M[" ... "]". The same wrapping is used
                ' for the 3x3, n-by-n and both vector styles below.
                tempCB = "M[" & createMatrix(2, 2, False) & "]"
            Case "matrix_3x3"
                tempCB = "M[" & createMatrix(3, 3, False) & "]"
            Case "matrix_nxn"
                ' Each Case block has its own scope, so n can be declared again in the vector
                ' Cases. The second argument is CInt(4 + complexity / 3), where / is floating
                ' division and CInt rounds to the nearest integer with ties to even. So complexity
                ' 1 gives 4.33 → 4, complexity 2 gives 4.67 → 5, and complexity 6 gives 6.
                Dim n As Integer = r.Next(3, CInt(4 + complexity / 3))
                tempCB = "M[" & createMatrix(n, n, False) & "]"
            Case "eigen"
                tempCB = eigen()
            Case "vector_norm"
                ' Creates an n-by-1 matrix, a single column. Here the second argument is 4 +
                ' complexity with no division, e.g. 7 when complexity is 3.
                Dim n As Integer = r.Next(3, 4 + complexity)
                tempCB = "M[" & createMatrix(n, 1, False) & "]"
            Case "vector_norm_complex"
                Dim n As Integer = r.Next(3, 4 + complexity)
                ' Same shape and bounds as vector_norm; the only difference is True as the third
                ' argument to createMatrix.
                tempCB = "M[" & createMatrix(n, 1, True) & "]"
            Case "poly_set"
                tempCB = polySet()
            Case "vector_set"
                ' vectorSet receives -1 in this style.
                tempCB = vectorSet(-1)
            Case "transform_plus_vector"
                tempCB = transformPlusVector()
            Case "pre-image"
                tempCB = preImage()
            Case "transform"
                tempCB = transform()
            Case "linear_system"
                tempCB = linearAlgSystem()
            Case "asym"
                tempCB = asymptotes()
            Case "poly_roots"
                tempCB = polyRoots(False)
            Case "poly_roots_func"
                ' Prefixes "f(x)=" to the same polyRoots(False) output used by poly_roots. The
                ' clean-up below therefore sees text that begins with "f" rather than with a
                ' coefficient.
                tempCB = "f(x)=" & polyRoots(False)
            Case "binomial"
                tempCB = binomial()
            Case "factor_theorem"
                tempCB = factorTheorem()
            Case "line_point"
                tempCB = linePoint()
            Case "slope_yint"
                tempCB = slopeYint()
            Case "int_by_parts"
                tempCB = intByParts()
            Case "trig_integrals"
                tempCB = trigInt()
            Case "trig_sub"
                tempCB = trigSub()
            Case "int_partial"
                tempCB = intPartial()
            Case "systems_param"
                tempCB = systemsParam()
            Case "series_geometric"
                tempCB = seriesGeom()
            Case "series_divergence"
                tempCB = seriesDiv()
            Case "series_integral"
                tempCB = seriesInt()
            Case "series_compare"
                tempCB = seriesComp()
            Case "series_alt"
                tempCB = seriesAlt()
            Case "series_ratio"
                tempCB = seriesRatio()
            Case "series_root"
                tempCB = seriesRoot()
            Case "set_plus_vector"
                tempCB = setPlusVector()
            Case "odd_even"
                tempCB = oddEven()
            Case "combination"
                tempCB = combination()
            Case "permutation"
                tempCB = permutation()
            Case "prob_zscore"
                tempCB = probZscore()
            Case "clt"
                tempCB = clt()
            Case "prob_z_nonstd"
                tempCB = probZnonStd()
        End Select

        'if not in drawing mode
        If Not isDrawMode And tempCB <> "" Then
            ' Removes every leading asterisk, not just one: "**3x" becomes "3x". Asterisks later
            ' in the string stay.
            tempCB = tempCB.TrimStart("*"c)
            ' Every occurrence is replaced, e.g. "x_+2" becomes "x_2".
            tempCB = tempCB.Replace("_+", "_") 'fix _+ replacement
            ' Split yields six one-letter strings. A coefficient of 1 is collapsed only in front
            ' of these letters, so a 1 before any other letter is kept.
            For Each s As String In Split("a,b,c,x,y,z", ",")
                ' Drops a unit coefficient written directly after a sign, e.g. "3-1x+1y" becomes
                ' "3-x+y". "-10x" and "+21x" are untouched, because the 1 must sit immediately
                ' before the letter with the sign right before it.
                tempCB = tempCB.Replace("-1" & s, "-" & s).Replace("+1" & s, "+" & s)
                ' A leading 1 has no sign in front of it, so the start of the string is checked
                ' separately: "1y+2" becomes "y+2". This runs after TrimStart, so "*1x" is caught
                ' as well.
                If tempCB.StartsWith("1" & s) Then
                    tempCB = tempCB.Substring(1)
                End If
            Next
            ' Every "@" and "&" is removed after the coefficient pass and before the text reaches
            ' MathString.
            tempCB = tempCB.Replace("@", "").Replace("&", "")
            ' The front-plus step on MathString runs first, and its result is what
            ' changeToInputFormat receives.
            tempCB = changeToInputFormat(New MathString(tempCB).replaceFrontPlus()) 'removes + string at front and remove
        End If

        ' In drawing mode this is the helper's text unchanged. Otherwise it is the cleaned text,
        ' or "" when no Case assigned anything or the helper returned "".
        Return tempCB

    End Function
#End Region

End Class
