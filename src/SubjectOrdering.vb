''' <summary>
''' Scores a problem against a list of string labels. Each label has its own Perceptron, and a
''' per-label bias, plus an optional bonus, is added to that perceptron's score. Labels and biases
''' come from one of four places: the topics given to the first constructor, a built-in table picked
''' by category name, the "label,bias" string parsed by setWeightsBias, or the labels file read by
''' readWeights. The matching flat weight list, from a string or a file, is split across the
''' perceptrons in label order. labels, biases and perceptrons are read by the same index i, and
''' classes bounds every loop over them, so all three must be filled in the same order before train
''' or predict runs. train and getBias derive each bias from ";;;"-delimited lines, and saveWeights,
''' saveLabels and printWeights write the same state back out.
''' </summary>
Public Class SubjectOrdering

    ''' <summary>
    ''' Loop bound for training, bias counting and prediction. It is reset to labels.Count whenever
    ''' labels are loaded from a string or file.
    ''' </summary>
    Private classes As Integer
    ''' <summary>
    ''' One Perceptron per label, at the same index as that label in labels and biases.
    ''' </summary>
    Private perceptrons As New ArrayList
    Private isTrained As Boolean
    Private mp As MultiClassPerceptron
    ''' <summary>
    ''' Path of the ";;;"-delimited data read by biasFromFile and trainFromFile; only the topics
    ''' constructor sets it.
    ''' </summary>
    Private tFile As String
    Public labels As New ArrayList
    ''' <summary>
    ''' Entries may be Strings (from the category table or setWeightsBias), Singles (readWeights) or
    ''' Doubles (train, getBias); late binding converts each one when it is added to a score.
    ''' </summary>
    Public biases As New ArrayList
    ''' <summary>
    ''' Running sum of every bias parsed by setWeightsBias and readWeights; it keeps growing if
    ''' either is called again.
    ''' </summary>
    Private biasTotal As Single
    Private category As String
    Public bonuses As Hashtable
    ''' <summary>
    ''' Flat ";"-separated weights for all perceptrons, one after another in label order;
    ''' setWeightsBias splits it by each perceptron's fc.
    ''' </summary>
    Dim function_weights_str As String
    ''' <summary>
    ''' Pairs written as "label,bias" and joined by ";", in the same label order as the weights.
    ''' </summary>
    Dim labels_biases_str As String
    ''' <summary>
    ''' True only when the category constructor found a non-empty table entry.
    ''' </summary>
    Public hasCategory As Boolean

    ''' <summary>
    ''' Labels are taken in the order sortValues(True) returns them, and classes is the topic count.
    ''' No biases or perceptrons are created here, so train must add one bias per label afterwards.
    ''' </summary>
    Public Sub New(ByVal topics As MyHashTable, ByVal filename As String)
        Me.classes = topics.Count
        Me.tFile = filename
        For Each topic As String In topics.sortValues(True)
            Me.labels.Add(topic)
        Next
    End Sub

    ''' <summary>
    ''' Leaves every list empty; setWeightsBias or readWeights must fill labels, biases and
    ''' perceptrons before predict is used.
    ''' </summary>
    Public Sub New()
        'hardcoding an existing SO model into any situation:
    End Sub
    ''' <summary>
    ''' Chooses a "label,bias;label,bias" string by exact category name and loads it into labels and
    ''' biases as Strings. Several names share identical strings, and two Case lines each accept two
    ''' names. Example: "equation_verify_trig_trig_eq_trig_equals" gives labels "1" and "137" with
    ''' biases "0.8" and "0.2".
    ''' </summary>
    Public Sub New(ByVal categ As String) 'THIS IS FOR BACKWARD COMPATIBILITY BECAUSE I TOOK OUT THE NEURAL NET
        category = categ
        hasCategory = False
        Dim probs As String
        Select Case categ
            Case "division_number_numeric_poly_constant_single_expr"
                probs = "2300,0.595;3200,0.155;2406,0.115;3602,0.048;280,0.028;2407,0.02;1800,0.02;2,0.008;1801,0.004"
            Case "division_numeric_poly_constant_single_expr"
                probs = "2300,1"
            Case "equation"
                probs = "1,0.783;105,0.032;103,0.032;112,0.031;102,0.025;100,0.014;101,0.01;108,0.005;128,0.005;120,0.005;129,0.003;130,0.003;134,0.002;3,0.002;1000,0.002;132,0.001;133,0.001;135,0.001;5000,0;222,0"
            Case "equation_exp_equation"
                probs = "1,0.791;1107,0.04;101,0.03;112,0.026;102,0.026;100,0.012;108,0.01;129,0.008;120,0.008;105,0.008;128,0.006;132,0.006;130,0.004;133,0.004;134,0.004;135,0.004"
            Case "equation_exp_equation_yequals"
                probs = "121,0.098;105,0.069;1,0.059;120,0.039;135,0.029;134,0.02;112,0.02;103,0.02;136,0.01;125,0.01;123,0.01;129,0.01"
            Case "equation_interval"
                probs = "2015,0.5"
            Case "equation_verify_trig_trig_eq"
                probs = "1,0.3;1806,0.25;120,0.2;2100,0.075;108,0.05;130,0.025;132,0.025;1901,0.025;409,0.025"
            Case "equation_verify_trig_trig_eq_trig_equals"
                probs = "1,0.8;137,0.2"
            Case "equation_verify_trig_trig_eq_yequals"
                probs = "121,0.278;1,0.111;1930,0.056;120,0.028;123,0.028;122,0.028;135,0.028"
            Case "equation_yequals"
                probs = "1,0.257;133,0.035;134,0.031;132,0.013;136,0.009;121,0.007;108,0.006;112,0.006;135,0.004;120,0.004;129,0.002"
            Case "equation_yequals_xyequation"
                probs = "1,0.257;105,0.127;103,0.072;133,0.035;134,0.031;132,0.013;136,0.009;121,0.007;108,0.006;112,0.006;135,0.004;120,0.004;129,0.002"
            Case "equation_xyequation"
                probs = "1,0.257;105,0.127;103,0.072;133,0.035;134,0.031;132,0.013;136,0.009;121,0.007;108,0.006;112,0.006;135,0.004;120,0.004;129,0.002"
            Case "equation_xyequation_quadratic"
                probs = "1,0.257;1001,0.3;105,0.127;103,0.072;133,0.035;134,0.031;132,0.013;136,0.009;121,0.007;108,0.006;112,0.006;135,0.004;120,0.004;129,0.002"
            Case "equation_yequals_xyequation_quadratic"
                probs = "1,0.257;1001,0.3;105,0.127;103,0.072;133,0.035;134,0.031;132,0.013;136,0.009;121,0.007;108,0.006;112,0.006;135,0.004;120,0.004;129,0.002"
            Case "equation_xyequation_linear"
                probs = "1,0.257;105,0.127;103,0.072;133,0.035;134,0.031;132,0.013;136,0.009;121,0.007;108,0.006;112,0.006;135,0.004;120,0.004;129,0.002"
            Case "equation_yequals_xyequation_linear"
                probs = "1,0.257;105,0.127;103,0.072;133,0.035;134,0.031;132,0.013;136,0.009;121,0.007;108,0.006;112,0.006;135,0.004;120,0.004;129,0.002"
            Case "evaluate"
                probs = "222,0.663;1200,0.267"
            Case "evaluate_function"
                probs = "404,0.812;420,0.125;442,0.062"
            Case "expr"
                probs = "22,0.637;29,0.062;2,0.059;1800,0.055;28,0.051;31,0.029;26,0.022;30,0.022;27,0.015;25,0.011;42,0.007;213,0.007;2300,0.004;251,0.004;3405,0.004;280,0.004;2005,0.004;3404,0.004"
            Case "expr_expr_poly", "expr_expr_poly_linear_divisor"
                probs = "22,0.615;28,0.104;24,0.101;2,0.071;23,0.041;29,0.019;26,0.014;27,0.009;30,0.007;213,0.006;25,0.006;31,0.003;42,0.001"
            Case "expr_poly"
                probs = "23,0.857;24,0.143"
            Case "function"
                probs = "4,0.218;409,0.135;407,0.075;431,0.053;400,0.045;415,0.045;410,0.045;419,0.038;408,0.03;443,0.03;406,0.023;441,0.023;465,0.023;446,0.015;439,0.015;435,0.008;433,0.008;417,0.008;440,0.008"
            Case "function_function_linear"
                probs = "407,0.217;4,0.189;406,0.102;415,0.082;419,0.057;409,0.053;441,0.053;408,0.033;431,0.029;443,0.02;465,0.02;446,0.016;432,0.008;439,0.008;435,0.004;466,0.004;452,0.004"
            Case "function_function_linear_trig_function"
                probs = "409,0.636;4,0.364"
            Case "function_function_quadratic"
                probs = "443,0.19;4,0.135;431,0.099;415,0.078;407,0.065;465,0.062;419,0.049;408,0.044;409,0.044;432,0.034;433,0.018;430,0.016;400,0.013;440,0.013;417,0.01;410,0.01;435,0.01;406,0.005;439,0.005;446,0.003;441,0.003"
            Case "function_function_quadratic_trig_function"
                probs = "417,0.75;409,0.25"
            Case "function_trig_function"
                probs = "417,0.667;407,0.333"
            Case "func_oper"
                probs = "1200,0.969"
            Case "grams_polynomial_standard_polynomial_multiply_polynomial_single_expr"
                probs = "2,1"
            Case "inches_polynomial_trig_expr_single_expr"
                probs = "2005,1"
            Case "inequality"
                probs = "3,0.929"
            Case "inequality_yequals"
                probs = "3,0.196"
            Case "line_point"
                probs = "808,0.091"
            Case "line_segment_vector_arith_two_points"
                probs = "805,0.435;5,0.13;500,0.13;802,0.13;2015,0.087;502,0.043;810,0.043"
            Case "list_simple_sequence"
                probs = "231,0.364;233,0.172;232,0.172;1711,0.066;1705,0.06;1700,0.046;1706,0.013;5,0.007;1707,0.007;3300,0.007"
            Case "log"
                probs = "1100,0.415;1108,0.255;1105,0.233;1101,0.062;1110,0.025;2015,0.007;231,0.004"
            Case "log_equation_equation"
                probs = "1102,0.844;1106,0.089;120,0.011;130,0.011;102,0.006;132,0.006;1105,0.006;134,0.006;105,0.006;108,0.006;112,0.006"
            Case "log_equation_equation_yequals"
                probs = "1102,0.208;121,0.125;120,0.083;105,0.083"
            Case "multi_ineq"
                probs = "6,0.957"
            Case "number_simp_number_numeric_poly_constant_single_expr"
                probs = "2402,0.229;2407,0.174;3600,0.147;2400,0.092;2300,0.083;2401,0.083;1801,0.064;3602,0.037;2406,0.028;1800,0.028;280,0.028"
            Case "numeric_poly_addition_constant"
                probs = "2300,0.844;3602,0.094;3201,0.062"
            Case "numeric_poly_constant"
                probs = "2300,0.964;3602,0.024;2407,0.006;2,0.003"
            Case "numeric_poly_constant_single_expr"
                probs = "2300,0.761;2406,0.103;280,0.064;3602,0.051;2407,0.013"
            Case "numeric_poly_multiplication_constant"
                probs = "3203,0.838;3602,0.052;2300,0.06;2406,0.012;1700,0.012;2,0.012;1711,0.012"
            Case "numeric_poly_subtraction_constant"
                probs = "2300,0.953;3602,0.047"
            Case "point"
                probs = "2015,0.515;800,0.188;1600,0.139;804,0.03;812,0.02;2020,0.02;3401,0.01"
            Case "points_list"
                probs = "3300,0.167;3301,0.111"
            Case "polynomial"
                probs = "2,0.851;2005,0.05;213,0.035;230,0.023;226,0.009;201,0.008;251,0.005;203,0.003;2009,0.003;2007,0.003;2015,0.001;2300,0.001;240,0.001;1921,0.001;2008,0.001;250,0.001;231,0.001"
            Case "polynomial_complex_number_constant"
                probs = "2,0.83;202,0.132;230,0.019;213,0.019"
            Case "polynomial_complex_number_constant_single_expr"
                probs = "2,0.8;202,0.156;201,0.022;213,0.022"
            Case "polynomial_complex_trig"
                probs = "2,0.357;2005,0.286;202,0.214;3602,0.071;1921,0.071"
            Case "polynomial_constant"
                probs = "2,0.333;3602,0.333;2005,0.167;2007,0.167"
            Case "polynomial_single_expr"
                probs = "2,0.778;2005,0.079;2015,0.059;213,0.043;201,0.006;1921,0.006;230,0.006;2300,0.006;231,0.004;226,0.004;202,0.004;3602,0.002;233,0.002"
            Case "polynomial_single_radical"
                probs = "2,0.826;2005,0.051;2015,0.044;201,0.026;213,0.018;251,0.012;281,0.011;250,0.004;230,0.004;203,0.002;240,0.002;225,0.002"
            Case "polynomial_standard_polynomial"
                probs = "213,0.68;2,0.238;225,0.021;251,0.013;2005,0.011;250,0.009;203,0.006;230,0.006;201,0.005;240,0.004;2300,0.004;226,0.001;231,0.001;1921,0.001;1711,0.001;2001,0.001;232,0.001"
            Case "polynomial_standard_polynomial_binomial"
                probs = "2,0.486;213,0.428;2005,0.018;230,0.015;252,0.012;225,0.012;203,0.006;201,0.004;226,0.004;2300,0.003;202,0.003;251,0.002;2009,0.002;250,0.002;2301,0.001;1921,0.001;3602,0.001"
            Case "polynomial_standard_polynomial_binomial_constant"
                probs = "2,0.625;2005,0.125;201,0.125;202,0.125"
            Case "polynomial_standard_polynomial_binomial_sequence_given"
                probs = "2,0.667;213,0.292;252,0.042"
            Case "polynomial_standard_polynomial_constant"
                probs = "2,0.902;202,0.043;3602,0.016;2005,0.008;230,0.006;251,0.004;213,0.004;203,0.004;201,0.004;250,0.002;231,0.002;240,0.002;225,0.002;226,0.002"
            Case "polynomial_standard_polynomial_multiply_polynomial"
                probs = "2,0.738;213,0.124;2005,0.043;230,0.03;225,0.021;201,0.017;203,0.009;240,0.009;226,0.004"
            Case "polynomial_standard_polynomial_multiply_polynomial_approx_root_constant_single_radical"
                probs = "2,0.88;202,0.031;3602,0.022;2005,0.018;251,0.01;213,0.009;240,0.007;250,0.006;281,0.006;201,0.006;226,0.003;230,0.001;225,0.001"
            Case "polynomial_standard_polynomial_multiply_polynomial_approx_root_single_radical"
                probs = "2,0.909;2005,0.091"
            Case "polynomial_standard_polynomial_multiply_polynomial_constant"
                probs = "2,0.927;202,0.03;3602,0.012;213,0.006;230,0.006;22,0.006;2005,0.006;201,0.006"
            Case "polynomial_standard_polynomial_multiply_polynomial_constant_single_expr"
                probs = "2,0.826;202,0.077;3602,0.034;2005,0.019;213,0.011;280,0.007;201,0.006;240,0.006;230,0.003;225,0.003;802,0.001;22,0.001;203,0.001;226,0.001"
            Case "polynomial_standard_polynomial_multiply_polynomial_sequence_given_single_expr"
                probs = "2,0.941;2005,0.059"
            Case "polynomial_standard_polynomial_multiply_polynomial_single_expr"
                probs = "2,0.825;213,0.037;2015,0.037;2005,0.03;230,0.019;280,0.008;1921,0.006;201,0.004;240,0.004;251,0.003;250,0.003;225,0.003;1800,0.003;2001,0.002;3404,0.002;3409,0.001;3408,0.001;2007,0.001;1314,0.001;2300,0.001;805,0.001;3413,0.001;2020,0.001;202,0.001;2202,0.001;1316,0.001;2009,0.001;1704,0.001"
            Case "polynomial_standard_polynomial_sequence_given"
                probs = "213,0.674;2,0.304;225,0.022"
            Case "polynomial_standard_polynomial_single_expr"
                probs = "2,0.539;2300,0.17;2005,0.055;213,0.036;232,0.03;231,0.03;203,0.024;2014,0.018;201,0.018;280,0.018;250,0.012;225,0.012;2301,0.006;202,0.006;1921,0.006;2407,0.006;230,0.006"
            Case "polynomial_trig_expr_constant_single_expr"
                probs = "2,0.524;202,0.262;2005,0.095;1922,0.048;1920,0.024;1921,0.024;1810,0.024"
            Case "polynomial_trig_expr_constant_single_radical"
                probs = "202,0.556;2,0.444"
            Case "polynomial_trig_expr_single_expr"
                probs = "2005,0.365;2,0.314;2015,0.16;213,0.038;1810,0.019;1921,0.019;280,0.019;202,0.019;1922,0.013;230,0.013;1920,0.006;2300,0.006"
            Case "polynomial_trig_expr_single_radical"
                probs = "2005,0.889;2015,0.111"
            Case "ratio"
                probs = "2,0.795;281,0.048;230,0.018;240,0.012;202,0.012;1711,0.012;213,0.012;225,0.012;1702,0.006;251,0.006;2015,0.006;1705,0.006;1700,0.006;1703,0.006;226,0.006;2005,0.006;250,0.006;232,0.006"
            Case "ratio_eq"
                probs = "1,0.917;108,0.083"
            Case "systems_ineq"
                probs = "715,0.381;716,0.111"
            Case "systems_ineq_eq"
                probs = ""
            Case "systems_systems_graph", "_systems_systems_graph"
                probs = "700,0.553;701,0.227;702,0.025;704,0.023;1205,0.018;703,0.014;708,0.014;720,0.004;1212,0.004;5000,0.002;1240,0.002;1210,0.002"
            Case "systems_variation_systems_systems_graph"
                probs = "704,0.176;705,0.176;700,0.118;1212,0.059"
            Case "two_points"
                probs = "805,0.174;500,0.087;802,0.043;501,0.043;502,0.043;810,0.043"
            Case "verify_trig"
                probs = "1901,0.583;1966,0.25;2018,0.167"
            Case "_single_expr"
                probs = "280,0.8;2,0.2"
        End Select
        ' labels is still empty at this point, so classes is zero after this constructor; the
        ' table only fills labels, biases and hasCategory.
        classes = labels.Count
        ' A name matching no Case leaves probs as Nothing, which VB compares equal to "", so it
        ' takes the same False branch as the empty "systems_ineq_eq" entry.
        If probs <> "" Then
            ' Each entry must contain a comma; without one the (1) index throws
            ' IndexOutOfRangeException.
            For Each prob As String In probs.Split(";")
                Dim label As String = prob.Split(",")(0)
                Dim bias As String = prob.Split(",")(1)
                labels.Add(label)
                biases.Add(bias)
            Next
            hasCategory = True
        Else
            hasCategory = False
        End If
    End Sub

    ''' <summary>
    ''' Appends to labels and biases rather than replacing them, so a second call duplicates every
    ''' label. Each perceptron gets fixed constructor arguments and the ";;;" delimiter, and the
    ''' flat weight string is then dealt out in blocks of fc.
    ''' </summary>
    Public Function setWeightsBias()
        For Each prob As String In Me.labels_biases_str.Split(";")
            Dim label As String = prob.Split(",")(0)
            Dim bias As String = prob.Split(",")(1)
            Me.labels.Add(label)
            biasTotal += CSng(bias)
            Me.biases.Add(bias)
        Next
        ' classes counts every label now held, including any loaded earlier, so one perceptron is
        ' created for each of them.
        Me.classes = Me.labels.Count
        For i = 0 To Me.classes - 1
            Dim p As New Perceptron(6, 0.001, 0.01)
            p.delimiter = ";;;"
            perceptrons.Add(p)
        Next

        Dim count As Integer = 0
        Dim perceptron As Perceptron = perceptrons(0)
        ' Only the first perceptron's weight list is replaced here; the others receive weights
        ' through Add on the list each already holds.
        perceptron.weights = New ArrayList()
        For Each entry As String In Me.function_weights_str.Split(";")
            ' Int floors the Double quotient. If fc is 6, entries 0 to 5 go to perceptron 0 and
            ' entry 7 gives 7/6 = 1.17, so perceptron 1. More than classes × fc entries makes
            ' perceptrons(index) throw.
            Dim index As Integer = Int(count / perceptron.fc)
            perceptron = perceptrons(index)
            perceptron.weights.Add(CSng(entry))
            count += 1
        Next
    End Function

    ''' <summary>
    ''' Reads every line of tFile and passes them to getBias, which sets biases only; no perceptron
    ''' is trained.
    ''' </summary>
    Public Function biasFromFile()
        Dim data As New ArrayList
        Dim line As String
        Dim sr As System.IO.StreamReader = System.IO.File.OpenText(tFile)
        Do While sr.Peek() >= 0
            line = sr.ReadLine()
            data.Add(line)
        Loop
        sr.Close()
        getBias(data)
    End Function
    ''' <summary>
    ''' Same read as biasFromFile, but passes the lines to train, which fits the perceptrons as well
    ''' as setting biases.
    ''' </summary>
    Public Function trainFromFile()
        Dim data As New ArrayList
        Dim line As String
        Dim sr As System.IO.StreamReader = System.IO.File.OpenText(tFile)
        Do While sr.Peek() >= 0
            line = sr.ReadLine()
            data.Add(line)
        Loop
        sr.Close()
        train(data)
    End Function

    ''' <summary>
    ''' Runs one-vs-rest training. For label i, every line
    ''' "p=&lt;probin&gt;;;;&lt;input&gt;;;;&lt;output&gt;" becomes "probin;;&lt;converted
    ''' input&gt;;;;1" when output equals the label, and ";;;0" otherwise. perceptrons(i) must
    ''' already exist, and biases must start empty so the appended bias lands at index i.
    ''' </summary>
    Public Function train(ByVal data As ArrayList)
        Dim delimiter As New System.Text.RegularExpressions.Regex(";;;")
        For i = 0 To Me.classes - 1
            Dim perceptron As Perceptron = perceptrons(i)

            Dim _data As New ArrayList
            Dim label As String = labels(i)
            Dim pos As Integer = 0
            Dim neg As Integer = 0

            For j = 0 To data.Count - 1
                ' A line with fewer than two ";;;" separators makes the (2) index throw here,
                ' outside the Try, which stops the whole training run.
                Dim probin As String = delimiter.Split(data(j))(0).Replace("p=", "")
                Dim input As String = delimiter.Split(data(j))(1)
                Dim output As String = delimiter.Split(data(j))(2)

                Dim prob As New Problem("")
                Try
                    ' If tag conversion or plus-sign insertion throws, the line is dropped from
                    ' both pos and neg for this label.
                    input = prob.addInitialPlusSigns(Problem.changeToTag(input, Nothing))
                    If output = label Then
                        _data.Add(probin & ";;" & input & ";;;" & 1)
                        pos += 1
                    Else
                        _data.Add(probin & ";;" & input & ";;;" & 0)
                        neg += 1
                    End If
                Catch ex As Exception

                End Try
            Next
            ' VB "/" gives a Double. For example, 3 matches out of 12 kept lines gives a bias of
            ' 0.25; if no line was kept, 0/0 gives NaN.
            biases.Add(pos / (pos + neg))
            perceptron.train(_data)
        Next
        Me.isTrained = True
    End Function

    ''' <summary>
    ''' Counts the share of lines whose third field equals each label, as train does, but with no
    ''' input conversion, so no line is skipped and the bias can differ from train's for the same
    ''' data.
    ''' </summary>
    Public Function getBias(ByVal data As ArrayList)
        Dim delimiter As New System.Text.RegularExpressions.Regex(";;;")
        For i = 0 To Me.classes - 1
            Dim perceptron As Perceptron = If(i < perceptrons.Count, perceptrons(i), Nothing)

            Dim _data As New ArrayList
            Dim label As String = labels(i)
            Dim pos As Integer = 0
            Dim neg As Integer = 0

            For j = 0 To data.Count - 1
                Dim probin As String = delimiter.Split(data(j))(0).Replace("p=", "")
                Dim input As String = delimiter.Split(data(j))(1)
                Dim output As String = delimiter.Split(data(j))(2)

                Try
                    If output = label Then
                        pos += 1
                    Else
                        neg += 1
                    End If
                Catch ex As Exception

                End Try
            Next
            ' Appended in label order, so biases must start empty for the index to match
            ' labels(i).
            biases.Add(pos / (pos + neg))
        Next
        Me.isTrained = True
    End Function

    ''' <summary>
    ''' Both files are removed first, then weights are written one per line rounded to 5 places,
    ''' perceptron by perceptron in label order, which is the layout readWeights regroups by fc.
    ''' </summary>
    Public Function saveWeights(ByVal file As String)
        Dim count As Integer = 0
        System.IO.File.Delete(file)
        System.IO.File.Delete(file.Replace("_weights", "_labels"))
        Dim sw As System.IO.StreamWriter = System.IO.File.AppendText(file)

        For Each p As Perceptron In perceptrons
            For i = 0 To p.weights.Count - 1
                ' Only weights are rounded; the biases in the labels file are written as stored.
                sw.WriteLine(Math.Round(p.weights(i), 5))
            Next
        Next
        sw.Close()
        ' The labels file path is the weights path with "_weights" replaced by "_labels". Without
        ' that substring the label lines go into the weights file itself. This file is deleted
        ' along with the weights file at the start, so it holds only the new label lines.
        sw = System.IO.File.AppendText(file.Replace("_weights", "_labels"))
        For i = 0 To labels.Count - 1
            sw.WriteLine(labels(i) & "," & biases(i))
        Next
        sw.Close()
    End Function

    ''' <summary>
    ''' Appends a single line to the derived labels file without deleting it first, so repeated
    ''' calls accumulate lines. Example: type "x", labels "1","137" with biases 0.8 and 0.2 gives
    ''' "Case QUOTExQUOTE: label_weights=QUOTE1,0.8;137,0.2".
    ''' </summary>
    Public Function saveLabels(ByVal file As String, ByVal type As String)
        Dim count As Integer = 0
        Dim sw As System.IO.StreamWriter = System.IO.File.AppendText(file.Replace("_weights", "_labels"))
        Dim probs As String = "Case QUOTE" & type & "QUOTE: label_weights=QUOTE"
        For i = 0 To labels.Count - 1
            ' Math.Round converts String biases by late binding and keeps 3 decimals.
            probs &= labels(i) & "," & Math.Round(biases(i), 3) & ";"
        Next
        probs = probs.TrimEnd(";")
        sw.WriteLine(probs)
        sw.Close()
    End Function

    ''' <summary>
    ''' Returns both strings that setWeightsBias parses, joined with no separator:
    ''' "function_weights_str=" then the weights rounded to 5 places, immediately followed by
    ''' "labels_biases_str=" then the label,bias pairs.
    ''' </summary>
    Public Function printWeights(ByVal file As String) As String
        Dim count As Integer = 0
        Dim s As String = "function_weights_str="

        For Each p As Perceptron In perceptrons
            For i = 0 To p.weights.Count - 1
                s &= Math.Round(p.weights(i), 5) & ";"
            Next
        Next

        ' The trailing ";" is trimmed before the second key is appended, so the key follows the
        ' last weight directly.
        s = s.TrimEnd(";") & "labels_biases_str="
        For i = 0 To labels.Count - 1
            s &= labels(i) & "," & biases(i) & ";"
        Next
        s = s.TrimEnd(";")
        Return s
    End Function

    ''' <summary>
    ''' Does nothing unless the weights file exists; the labels file at the derived path must then
    ''' exist too, or OpenText throws. Labels and biases are appended, and one perceptron per label
    ''' is added before the weights are dealt out in blocks of fc, as in setWeightsBias.
    ''' </summary>
    Public Function readWeights(ByVal file As String)
        Dim count As Integer = 0

        If System.IO.File.Exists(file) Then
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(file.Replace("_weights", "_labels"))
            Dim line As String

            Do While sr.Peek() >= 0
                line = sr.ReadLine()
                Me.labels.Add(line.Split(",")(0))
                ' Assigning the text to a Single converts it implicitly, so a line without a comma
                ' or with a non-numeric bias throws outside any Try.
                Dim bias As Single = line.Split(",")(1)
                biasTotal += bias
                biases.Add(bias)
            Loop
            Me.classes = labels.Count
            'RE-INTIALIZE THE PERCEPTRONS IF BIASES WERE READ
            For i = 0 To Me.classes - 1
                Dim p As New Perceptron(6, 0.001, 0.01)
                Me.perceptrons.Add(p)
            Next
            sr.Close()

            sr = System.IO.File.OpenText(file)
            ' An empty labels file leaves classes at zero, and perceptrons(0) then throws.
            Dim perceptron As Perceptron = perceptrons(0)
            perceptron.weights = New ArrayList()
            count = 0

            While sr.Peek() >= 0
                Try
                    ' The index is computed before the line is read. A line that fails CSng is
                    ' consumed without advancing count, so the next weight takes its slot. Lines
                    ' past classes × fc throw on perceptrons(index) and are skipped by the Catch.
                    Dim index As Integer = Int(count / perceptron.fc)
                    line = sr.ReadLine()
                    perceptron = perceptrons(index)
                    perceptron.weights.Add(CSng(line))
                    count += 1
                Catch e As Exception

                End Try
            End While
            sr.Close()
        End If
    End Function

    ''' <summary>
    ''' Returns each label mapped to its perceptron score plus its bias. Every index below classes
    ''' needs both a perceptron and a bias.
    ''' </summary>
    Public Function predict(ByVal probin As String) As MyHashTable
        Dim result As New MyHashTable
        For i = 0 To Me.classes - 1
            Dim perceptron As Perceptron = perceptrons(i)
            Dim score As Single = perceptron.predict(probin)
            Dim label As String = labels(i)
            result.Add(label, score + biases(i))
        Next
        Return result
    End Function


    ''' <summary>
    ''' Adds a per-label bonus to score plus bias. The bonuses parameter hides the public field of
    ''' the same name, so the field is used only if a caller passes it in. Example: score 0.3, bias
    ''' 0.25 and bonus 0.1 give 0.65.
    ''' </summary>
    Public Function predict(ByVal input As ArrayList, Optional ByVal bonuses As Hashtable = Nothing) As MyHashTable
        Dim result As New MyHashTable
        For i = 0 To Me.classes - 1
            Dim perceptron As Perceptron = perceptrons(i)
            Dim score As Single = perceptron.predict(input)
            Dim label As String = labels(i)
            Dim bonus As Single
            'LOCATING THE BONUS AS A FLOAT IN THE vector FUNCTION IN PERCEPTRON PARSER IS 5000 
            'THESE BONUSES SHOULD GO FROM 0 TO 1
            If bonuses Is Nothing Then
                bonus = 0
            ElseIf bonuses.ContainsKey(labels(i)) Then
                bonus = bonuses(labels(i))
            Else
                bonus = 0
            End If
            ' The late-bound addition converts a String or Double bias to a number before storing
            ' the sum under the label.
            result.Add(label, score + biases(i) + bonus)
        Next
        Return result
    End Function
End Class
