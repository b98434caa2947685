' Maps an integer input through a fixed lookup table to another integer and returns it. The
' mapping is a single Select Case inside a module function, so it keeps no state and has no
' required call order. Inputs without a matching Case fall through to the initial value of the
' result.
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Partial Module genel

    ''' <summary>
    ''' Takes one Integer and returns the Integer listed for it in the table. Every listed result
    ''' lies between 0 and 255, so callers can store the result in a Byte. Values outside 0 to 255
    ''' are accepted but have no Case of their own.
    ''' </summary>
    Function cevrim(G As Integer) As Integer
        ' VB initialises an Integer to 0. Any input with no Case therefore returns 0, e.g. -1 or
        ' 300 both give 0. A caller cannot tell that result apart from the real mapping of input
        ' 0.
        Dim b As Integer
        ' Select Case compares G against each constant from top to bottom and takes the first
        ' match. The lines are not in numeric order, so find an input by searching for its Case
        ' value rather than by its position.
        Select Case G
            ' Inputs 0, 10 and 13 map to themselves here. Input 251 also maps to itself further
            ' down.
            Case 0 : b = 0
            Case 1 : b = 105
            Case 10 : b = 10
            Case 13 : b = 13
            Case 41 : b = 123

            ' From here up to 99 the cases are grouped by their first decimal digit (2, then 20 to
            ' 29, then 3, then 30 to 39, and so on). Each group's single-digit case sits at its
            ' head.
            Case 15 : b = 81
            Case 11 : b = 201
            Case 12 : b = 134
            Case 14 : b = 212
            Case 16 : b = 50
            Case 17 : b = 113
            Case 18 : b = 147
            Case 19 : b = 171
            Case 2 : b = 177
            Case 20 : b = 209
            Case 21 : b = 241
            Case 22 : b = 52
            Case 23 : b = 40
            Case 24 : b = 210
            Case 25 : b = 15
            Case 26 : b = 204
            Case 27 : b = 215
            Case 28 : b = 100
            Case 29 : b = 82
            Case 3 : b = 35
            Case 30 : b = 191
            Case 31 : b = 133
            Case 32 : b = 135
            Case 33 : b = 29
            Case 34 : b = 117
            Case 35 : b = 184
            Case 36 : b = 107
            Case 37 : b = 195
            Case 38 : b = 139
            Case 39 : b = 142
            Case 4 : b = 25

            Case 40 : b = 16
            Case 42 : b = 3
            Case 43 : b = 188
            Case 44 : b = 51
            Case 45 : b = 221
            Case 46 : b = 234
            Case 47 : b = 206
            Case 48 : b = 186
            Case 49 : b = 12

            Case 5 : b = 128
            Case 50 : b = 59
            Case 51 : b = 192
            Case 52 : b = 112
            Case 53 : b = 130
            Case 54 : b = 232
            Case 55 : b = 151
            Case 56 : b = 182
            Case 57 : b = 163
            Case 58 : b = 27
            Case 59 : b = 148

            Case 6 : b = 62
            Case 60 : b = 89
            Case 61 : b = 26
            Case 62 : b = 216
            Case 63 : b = 83
            Case 64 : b = 20
            Case 65 : b = 96
            Case 66 : b = 247
            Case 67 : b = 126
            Case 68 : b = 150
            Case 69 : b = 6

            Case 7 : b = 129
            Case 70 : b = 222
            Case 71 : b = 74
            Case 72 : b = 169
            Case 73 : b = 131
            Case 74 : b = 63
            Case 75 : b = 193
            Case 76 : b = 235
            Case 77 : b = 86
            Case 78 : b = 78
            Case 79 : b = 207

            Case 8 : b = 213
            Case 80 : b = 233
            Case 81 : b = 253
            Case 82 : b = 239
            Case 83 : b = 1
            Case 84 : b = 205
            Case 85 : b = 69
            Case 86 : b = 87
            Case 87 : b = 5
            Case 88 : b = 248
            Case 89 : b = 122

            Case 9 : b = 84
            Case 90 : b = 246
            Case 91 : b = 223
            Case 92 : b = 224
            Case 93 : b = 97
            Case 94 : b = 91
            Case 95 : b = 44
            Case 96 : b = 102
            Case 97 : b = 178
            Case 98 : b = 198
            Case 99 : b = 118
            ' From 100 to 255 the cases run in plain ascending order, one per input.
            Case 100 : b = 85
            Case 101 : b = 146
            Case 102 : b = 136
            Case 103 : b = 70
            Case 104 : b = 219
            Case 105 : b = 160
            Case 106 : b = 227
            Case 107 : b = 214
            Case 108 : b = 161
            Case 109 : b = 33
            Case 110 : b = 66
            Case 111 : b = 144
            Case 112 : b = 30
            Case 113 : b = 37
            Case 114 : b = 73
            Case 115 : b = 108
            Case 116 : b = 190
            Case 117 : b = 111
            Case 118 : b = 196
            Case 119 : b = 240
            Case 120 : b = 243
            Case 121 : b = 79
            Case 122 : b = 8
            Case 123 : b = 200
            Case 124 : b = 208
            Case 125 : b = 157
            Case 126 : b = 125
            Case 127 : b = 114
            Case 128 : b = 138
            Case 129 : b = 61
            Case 130 : b = 152
            Case 131 : b = 172
            Case 132 : b = 173
            Case 133 : b = 183
            Case 134 : b = 176
            Case 135 : b = 11
            Case 136 : b = 254
            Case 137 : b = 47
            Case 138 : b = 143
            Case 139 : b = 17
            Case 140 : b = 71
            Case 141 : b = 92
            Case 142 : b = 217
            Case 143 : b = 149
            Case 144 : b = 181
            Case 145 : b = 65
            Case 146 : b = 255
            Case 147 : b = 48
            Case 148 : b = 53
            Case 149 : b = 90
            Case 150 : b = 57
            Case 151 : b = 228
            Case 152 : b = 22
            Case 153 : b = 252
            Case 154 : b = 249
            Case 155 : b = 75
            Case 156 : b = 38
            Case 157 : b = 14
            Case 158 : b = 80
            Case 159 : b = 211
            Case 160 : b = 202
            Case 161 : b = 162
            Case 162 : b = 24
            Case 163 : b = 42
            Case 164 : b = 120
            Case 165 : b = 187
            Case 166 : b = 127
            Case 167 : b = 21
            Case 168 : b = 115
            Case 169 : b = 225
            Case 170 : b = 244
            Case 171 : b = 94
            Case 172 : b = 189
            Case 173 : b = 116
            Case 174 : b = 64
            Case 175 : b = 95
            Case 176 : b = 49
            Case 177 : b = 39
            Case 178 : b = 170
            Case 179 : b = 43
            Case 180 : b = 18
            Case 181 : b = 76
            Case 182 : b = 237
            Case 183 : b = 93
            Case 184 : b = 197
            Case 185 : b = 55
            Case 186 : b = 101
            Case 187 : b = 124
            Case 188 : b = 179
            Case 189 : b = 229
            Case 190 : b = 28
            Case 191 : b = 194
            Case 192 : b = 140
            Case 193 : b = 174
            Case 194 : b = 230
            Case 195 : b = 238
            Case 196 : b = 158
            Case 197 : b = 231
            Case 198 : b = 34
            Case 199 : b = 242
            Case 200 : b = 185
            Case 201 : b = 141
            Case 202 : b = 167
            Case 203 : b = 245
            Case 204 : b = 236
            Case 205 : b = 164
            Case 206 : b = 156
            Case 207 : b = 145
            Case 208 : b = 218
            Case 209 : b = 137
            Case 210 : b = 7
            Case 211 : b = 109
            Case 212 : b = 58
            Case 213 : b = 132
            Case 214 : b = 2
            Case 215 : b = 4
            Case 216 : b = 98
            Case 217 : b = 199
            Case 218 : b = 32
            Case 219 : b = 88
            Case 220 : b = 106
            Case 221 : b = 110
            Case 222 : b = 226
            Case 223 : b = 203
            Case 224 : b = 67
            Case 225 : b = 45
            Case 226 : b = 166
            Case 227 : b = 9
            Case 228 : b = 23
            Case 229 : b = 121
            Case 230 : b = 175
            Case 231 : b = 46
            Case 232 : b = 41
            Case 233 : b = 250
            Case 234 : b = 99
            Case 235 : b = 168
            Case 236 : b = 180
            Case 237 : b = 56
            Case 238 : b = 36
            Case 239 : b = 153
            Case 240 : b = 54
            Case 241 : b = 68
            Case 242 : b = 165
            Case 243 : b = 31
            Case 244 : b = 159
            Case 245 : b = 77
            Case 246 : b = 154
            Case 247 : b = 60
            Case 248 : b = 103
            Case 249 : b = 119
            Case 250 : b = 155
            Case 251 : b = 251
            Case 252 : b = 72
            Case 253 : b = 19
            Case 254 : b = 220
            Case 255 : b = 104
        End Select
        ' A matched Case has already set b. For unmatched input b still holds its initial 0.
        Return b
    End Function
End Module
