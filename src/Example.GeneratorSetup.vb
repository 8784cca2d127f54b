Option Strict Off
Option Explicit On

Partial Public Class Example
    ''' <summary>
    ''' Resets the generator settings to their defaults before a problem is generated. The three
    ''' allowed-type lists are reset together so they stay aligned. The variable list is left as
    ''' it is: callers such as limit add their variables before a generator that calls defaults
    ''' again.
    ''' </summary>
    Private Sub defaults()
        _numberOfVars = 2
        _maxVarsPerTerm = 2
        _maxPower = 3
        _allowNegExp = 0
        _minTerms = 1
        _maxTerms = 3
        _varInDenom = False
        _fracProb = 0
        _equation = False
        _exprType = ""
        _complexProb = 0
        _maxFactors = "2"
        _minOrder = "1"
        _constProb = 0
        _maxCoef = 10
        _abs = False
        _factorable = False
        _radical = False
        _noNegatives = False
        _noFrontPlus = False
        _bIsNegative = False
        _hasB = False

        usedTypes = New ArrayList
        _maxForAllowedTypes = New ArrayList
        _allowedTypes = New ArrayList
    End Sub

    ''' <summary>
    ''' Sets up the problem formats of the subject. The position in the list is the format id
    ''' that createAllowed takes. In a format A to H stand for signed coefficients (a letter used
    ''' twice gets the same number), S for a radicand with a perfect-square factor, i, j and k for
    ''' variables (with a power when _maxPower is above 1), "!" for a multiplied-out factoring
    ''' pattern and "%" for the relation sign the generator puts in. A format that can follow
    ''' another term starts with its sign, and a coefficient letter at the very end comes right
    ''' after a constant letter in A to H order, since getCoefNew then reads the letter before it.
    ''' A variable slot is followed by a written power only where the generator keeps _maxPower
    ''' at 1, because a drawn power would come first.
    ''' </summary>
    Private Sub setupFormats()
        '0-1: constant and variable term
        formats.Add("A")                        '0
        formats.Add("Ai")                       '1
        '2-7: distributive forms, such as 3(2-4x) and 3x(2x+5)
        formats.Add("A(B+Ci)")                  '2
        formats.Add("A(Bi+Cj)")                 '3
        formats.Add("Ai(Bi+C)")                 '4
        formats.Add("Ai(Bj+C)")                 '5
        formats.Add("Aij(Bi+Cj)")               '6
        formats.Add("Ai(Bi+Cj+D)")              '7
        formats.Add("A(i)^2^")                  '8 square term
        formats.Add("Bi/A")                     '9 fractional coefficient
        '10-11: radicals holding the variable (radical equations)
        formats.Add("A~Bi+C~")                  '10
        formats.Add("A~Bi~")                    '11
        formats.Add("(A,B)")                    '12 point
        formats.Add("(A,B),(C,D)")              '13
        formats.Add("(A,B),(C,D)")              '14 line segment
        formats.Add("(A,B),m=C")                '15 point and slope
        '16-21: fractions and rational terms
        formats.Add("A/B")                      '16
        formats.Add("A/i")                      '17
        formats.Add("A/(i+B)")                  '18
        formats.Add("Ai/(i+B)")                 '19
        formats.Add("A/(Bi+C)")                 '20
        formats.Add("+(Ai+B)/(Ci+D)")           '21
        formats.Add("A(Bi+C)(Di+E)")            '22
        formats.Add("(Ai+B)(Ci+D)(Ei+F)")       '23
        formats.Add("Ai(Bi+C)^2^")              '24
        formats.Add("+(Ai+B)^3^")               '25
        '26-32: products of binomials (FOIL)
        formats.Add("+(Ai+B)(Ci+D)")            '26
        formats.Add("+(Ai+B)(Ci-D)")            '27
        formats.Add("+(Ai+Bj)(Ci+Dj)")          '28
        formats.Add("+(Ai+B)^2^")               '29
        formats.Add("+(Aij+B)(Ci+Dj)")          '30
        formats.Add("+(Ai+Bj)(Ci+Dj+E)")        '31
        formats.Add("+(Ai+Bj)^2^")              '32
        '33-35: square roots to simplify
        formats.Add("+~S~")                     '33
        formats.Add("+~Si~")                    '34
        formats.Add("A~Sij~")                   '35
        '36-42: rational expressions to simplify
        formats.Add("+(!)/(i+A)")               '36
        formats.Add("+(!)/(i-A)")               '37
        formats.Add("+(Ai+B)/(C(Ai+B))")        '38
        formats.Add("+(Ai(Bi+C))/(Di)")         '39
        formats.Add("+(Aij+B)/(Cij)")           '40
        formats.Add("+(Ai+Bj)/(C(Ai+Bj))")      '41
        formats.Add("+(!)/(Ai+B)")              '42
        formats.Add("!")                        '43 factoring pattern
        '44-50: radicals in the denominator
        formats.Add("A/~B~")                    '44
        formats.Add("A/(~B~+C)")                '45
        formats.Add("Ai/~Bi~")                  '46
        formats.Add("A/(~i~+B)")                '47
        formats.Add("A/~Bij~")                  '48
        formats.Add("Ai/(~Bi~+~Cj~)")           '49
        formats.Add("(~Ai~+B)/(~Ci~+D)")        '50
        '51-54: negative exponents
        formats.Add("Ai^-B^")                   '51
        formats.Add("A/i^B^")                   '52
        formats.Add("Ai^-B^j^C^")               '53
        formats.Add("A/(i^B^j^C^)")             '54
        '55-59: compound inequalities, "%" is the inequality sign
        formats.Add("A%i+B%C")                  '55
        formats.Add("A%Ci%B")                   '56
        formats.Add("A%Bi+C%D")                 '57
        formats.Add("A%Bi/C+D%E")               '58
        formats.Add("A%B(Ci+D)%E")              '59
        '60-77: linear equations, "%" is the relation; j is dropped for one variable
        formats.Add("Ai+B%C")                   '60
        formats.Add("Bi%A")                     '61
        formats.Add("Bi+Cj%A")                  '62
        formats.Add("Bi%Cj+A")                  '63
        formats.Add("A+Ci%B")                   '64
        formats.Add("Ai+B%Dj+C")                '65
        formats.Add("A(Bi+C)%D")                '66
        formats.Add("Ai+B%Di+C")                '67
        formats.Add("A(i+B)%Dj+C")              '68
        formats.Add("Ai/B+C%D")                 '69
        formats.Add("A(Ci+Dj)%B")               '70
        formats.Add("Ai+Bj%C(i+D)")             '71
        formats.Add("A(Bi+C)%D(Ei+F)")          '72
        formats.Add("Ai/B+Cj/D%E")              '73
        formats.Add("A(Bi+Cj)+D%Ei")            '74
        formats.Add("Ai+B(Cj+D)%E(i+F)")        '75
        formats.Add("Ai/B%Dj+C")                '76
        formats.Add("A(i+B)/C%Ej+D")            '77
        '78-80: absolute values
        formats.Add("A|Bi+C|")                  '78
        formats.Add("A|B-Ci|")                  '79
        formats.Add("+|A-B|")                   '80
        '81-88: operations with variables and exponents
        formats.Add("Ai+Bi")                    '81
        formats.Add("Ai-Bj")                    '82
        formats.Add("A*Bi")                     '83
        formats.Add("Bi*A")                     '84
        formats.Add("Ai*Bi")                    '85
        formats.Add("Ai/(Bi)")                  '86
        formats.Add("(Ai)^2^")                  '87
        formats.Add("Ai*(Bi+Ci)^2^")            '88
        formats.Add("i+A")                      '89 linear divisor
        '90-98: line segments
        formats.Add("(A,B),(C,B)")              '90
        formats.Add("(A,B),(A,C)")              '91
        formats.Add("(A,B),(B,A)")              '92
        formats.Add("(A,B),(C,C)")              '93
        formats.Add("(A,A),(B,C)")              '94
        formats.Add("(A,B),(-A,-B)")            '95
        formats.Add("(A/B,C),(D,E)")            '96
        formats.Add("(A,B/C),(D/E,F)")          '97
        formats.Add("(A/B,C/D),(E,F)")          '98
        formats.Add("+|Ai+B|")                  '99 absolute value with the variable
        formats.Add("+~i+A~")                   '100 radical with the variable
        formats.Add("(!)/(Ai)")                 '101 common factor over a monomial
        '102-113: a line and a point (parallel line)
        formats.Add("y=Ax+B_(C,D)")             '102
        formats.Add("y=Ax-B_(C,D)")             '103
        formats.Add("y=Ax_(C,D)")               '104
        formats.Add("y=B-Ax_(C,D)")             '105
        formats.Add("Ax+By=C_(D,E)")            '106
        formats.Add("Ax-By=C_(D,E)")            '107
        formats.Add("y=Ax/B+C_(D,E)")           '108
        formats.Add("Ay=Bx+C_(D,E)")            '109
        formats.Add("Ax/B+Cy/D=E_(F,G)")        '110
        formats.Add("Ax/B-Cy=D_(E,F)")          '111
        formats.Add("Ax-By/C=D_(E,F)")          '112
        formats.Add("y=Ax/B+C/D_(E,F)")         '113
        '114-125: a line and a point (perpendicular line)
        formats.Add("y=Ax+B_(C,D)")             '114
        formats.Add("y=-Ax+B_(C,D)")            '115
        formats.Add("y=x/A+B_(C,D)")            '116
        formats.Add("y=-x/A_(C,D)")             '117
        formats.Add("Ax+By=C_(D,E)")            '118
        formats.Add("Ax-By=C_(D,E)")            '119
        formats.Add("y=Ax/B-C_(D,E)")           '120
        formats.Add("Ay=-Bx+C_(D,E)")           '121
        formats.Add("Ax/B+Cy/D=E_(F,G)")        '122
        formats.Add("Ax-Cy/D=E_(F,G)")          '123
        formats.Add("y=-Ax/B+C_(D,E)")          '124
        formats.Add("Ax/B=Cy+D_(E,F)")          '125
        '126-137: complex number operations (the variables are all i)
        formats.Add("(A+Bi)+(C+Dj)")            '126
        formats.Add("(A+Bi)-(C+Dj)")            '127
        formats.Add("(A+Bi)(C+Dj)")             '128
        formats.Add("A(B+Ci)")                  '129
        formats.Add("Ai(B+Ci)")                 '130
        formats.Add("(A+Bi)^2^")                '131
        formats.Add("(A+Bi)(C-Dj)")             '132
        formats.Add("(A+Bi)^2^+(C-Dj)")         '133
        formats.Add("Ai(B+Ci)(D-Ej)")           '134
        formats.Add("(A+Bi)(C+Dj)-(E+Fi)")      '135
        formats.Add("(A-Bi)^3^")                '136
        formats.Add("(A+Bi)(A-Bi)")             '137
        '138-143: complex quotients
        formats.Add("(A+Bi)/(C+Dj)")            '138
        formats.Add("A/(B+Ci)")                 '139
        formats.Add("(A+Bi)/(Cj)")              '140
        formats.Add("(A+Bi)/(C-Ej)+D")          '141
        formats.Add("(A-Bi)/(C+Dj)-(E+Fi)")     '142
        formats.Add("(A+Bi)^2^/(C-Dj)")         '143
        '144-149: logarithms to simplify or expand
        formats.Add("Alog(Bi)")                 '144
        formats.Add("Aln(Bi)")                  '145
        formats.Add("Alog(Bij)")                '146
        formats.Add("Alog[2](Bi/j)")            '147
        formats.Add("Alog(i)")                  '148
        formats.Add("Aln(i)")                   '149
        '150-159: log equations
        formats.Add("log(A)=i")                 '150
        formats.Add("log(Bi)=A")                '151
        formats.Add("ln(Bi)=A")                 '152
        formats.Add("log(Ai+B)=C")              '153
        formats.Add("ln(Ai+B)=C")               '154
        formats.Add("log(A|i|)=B")              '155
        formats.Add("ln(B+A|i|)=C")             '156
        formats.Add("Blog(Ci)=A")               '157
        formats.Add("log(Ai)+log(B)=C")         '158
        formats.Add("log[2](Ai+B)=C")           '159
        '160-163: exponential expressions
        formats.Add("A^i^")                     '160
        formats.Add("Ae^i^")                    '161
        formats.Add("A^(Bi)^")                  '162
        formats.Add("+e^(Ai+B)^")               '163
        '164-167: exponential equations
        formats.Add("A^i^=B")                   '164
        formats.Add("e^(Bi)^=A")                '165
        formats.Add("A^(i+B)^=C")               '166
        formats.Add("Be^(Ci)^=A")               '167
        '168-171: one-step equations
        formats.Add("i+A=B")                    '168
        formats.Add("A+i=B")                    '169
        formats.Add("Bi=A")                     '170
        formats.Add("i/A=B")                    '171
        formats.Add("A+Bi")                     '172 complex number
        '173-174: partial fractions
        formats.Add("A/(i+B)")                  '173
        formats.Add("A/(i+B)^2^")               '174
        '175-179: product rule
        formats.Add("(Ai+B)(Ci+D)")             '175
        formats.Add("Aie^(i)^")                 '176
        formats.Add("Ai*ln(i)")                 '177
        formats.Add("(Ai+B)cos(i)")             '178
        formats.Add("Ai*tan(i)")                '179
        '180-184: quotient rule
        formats.Add("(Ai+B)/(Ci+D)")            '180
        formats.Add("Ai/(i+B)")                 '181
        formats.Add("e^(i)^/(Ai)")              '182
        formats.Add("ln(i)/(Ai)")               '183
        formats.Add("cos(i)/(Ai+B)")            '184
        '185-186: chain rule
        formats.Add("(Ai+B)^C^")                '185
        formats.Add("A~Bi+C~")                  '186
        '187-189: exponential derivatives
        formats.Add("Ae^(Bi)^")                 '187
        formats.Add("+e^(Ai+B)^")               '188
        formats.Add("Aie^(Bi)^")                '189
        '190-191: implicit differentiation
        formats.Add("Aij")                      '190
        formats.Add("Ai")                       '191
        '192-193: linear factors
        formats.Add("(i+A)")                    '192
        formats.Add("(i-A)")                    '193
    End Sub
End Class
