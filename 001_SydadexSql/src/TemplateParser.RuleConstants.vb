' Defines a private set of named Integer codes for TemplateParser, running from Rule_Inicio = 0 to
' Rule_Collection_Collection = 1004, 1005 members in all, and this declaration holds nothing else.
' Because the enum is Private, only code inside TemplateParser can name these codes, whether in
' any of its Partial declarations or in its nested types. The class is Friend, so none of this is
' visible outside the assembly. Converting between an Integer and a rule name depends on the exact
' numbers written here, not on the order of the lines.
Partial Friend MustInherit Class TemplateParser

    ''' <summary>
    ''' Every member has an explicit value, and each value is one more than the member above it, so
    ''' there are no gaps or repeats. Converting any Integer to RuleConstants succeeds even outside
    ''' 0 to 1004. For example, CType(1005, RuleConstants) gives an unnamed value that matches no
    ''' member, so a Select Case over these codes falls to Case Else for it. Visual Basic also
    ''' accepts two members with the same number without complaint, so a new member needs a value
    ''' not already used.
    ''' </summary>
    Private Enum RuleConstants As Integer
        ''' <summary>
        ''' Each name reads as a base name followed by the keyword or symbol names it carries,
        ''' joined by underscores. Rule_Inicio at 0 is the bare form, and codes 1 to 3 add
        ''' Sydadex_deserialize, Sydadex_deserialize_into and Sydadex_clean_code.
        ''' </summary>
        Rule_Inicio = 0
        Rule_Inicio_Sydadex_deserialize = 1
        Rule_Inicio_Sydadex_deserialize_into = 2
        Rule_Inicio_Sydadex_clean_code = 3
        ''' <summary>
        ''' A trailing digit only separates members whose names would otherwise collide, because
        ''' enum member names must be unique. Rule_Programa is 4 and Rule_Programa2 is 5, and
        ''' Rule_Sqlstms and Rule_Sqlstms2 follow the same pattern at 6 and 7.
        ''' </summary>
        Rule_Programa = 4
        Rule_Programa2 = 5
        Rule_Sqlstms = 6
        ''' <summary>
        ''' Codes 12 to 16 cover the string forms. In list pairs such as Rule_Stringlist_Comma at 15
        ''' and Rule_Stringlist at 16, the Comma form comes first.
        ''' </summary>
        Rule_Sqlstms2 = 7
        Rule_Object_Lparen_Rparen = 8
        Rule_Object = 9
        Rule_Deserializable = 10
        Rule_Deserializable2 = 11
        Rule_Stringvalue_Stringliteral = 12
        Rule_Stringvalue_Textliteral = 13
        Rule_Textliteralvalue_Textliteral = 14
        Rule_Stringlist_Comma = 15
        Rule_Stringlist = 16
        ''' <summary>
        ''' The Literal run spans 17 to 27 with eleven codes. The bare Rule_Literal sits at 20, in
        ''' the middle of the run rather than at either end, so where a bare name falls inside its
        ''' run cannot be assumed.
        ''' </summary>
        Rule_Literal_Integerliteral = 17
        Rule_Literal_Hexliteral = 18
        Rule_Literal_Realliteral = 19
        Rule_Literal = 20
        Rule_Literal_Dateliteral = 21
        Rule_Literal_Booleanliteral = 22
        Rule_Literal_File_content = 23
        Rule_Literal_Null = 24
        Rule_Literal_Select_all = 25
        Rule_Literal_Undefined = 26
        Rule_Literal2 = 27
        ''' <summary>
        ''' Only two negative forms exist: 28 with Integerliteral and 29 with Realliteral, with no
        ''' Hexliteral counterpart.
        ''' </summary>
        Rule_Negativeliteral_Minus_Integerliteral = 28
        Rule_Negativeliteral_Minus_Realliteral = 29
        ''' <summary>
        ''' Rule_Expressionliteral_Plus at 32 sits between the numbered forms at 31 and 33, so the
        ''' numbered members of one base name need not be adjacent.
        ''' </summary>
        Rule_Expressionliteral = 30
        Rule_Expressionliteral2 = 31
        Rule_Expressionliteral_Plus = 32
        Rule_Expressionliteral3 = 33
        Rule_Expressionliteraldefinition_Expression_Lparen_Rparen = 34
        Rule_Expressiondefinition = 35
        Rule_Expressiondefinition2 = 36
        Rule_Expressionlistvalue_Expression_list_Lparen_Rparen = 37
        Rule_Expressionlistvalue_Lbrace_Rbrace = 38
        ''' <summary>
        ''' The digit counts per full name, not per base name. Rule_Value_Lparen_Rparen2 at 40 is
        ''' the second Value_Lparen_Rparen form, while Rule_Value2 to Rule_Value4 at 42 to 44 follow
        ''' the bare Rule_Value at 41.
        ''' </summary>
        Rule_Value_Lparen_Rparen = 39
        Rule_Value_Lparen_Rparen2 = 40
        Rule_Value = 41
        Rule_Value2 = 42
        Rule_Value3 = 43
        Rule_Value4 = 44
        ''' <summary>
        ''' Rule_Specialvalue to Rule_Specialvalue4 take four consecutive codes, 45 to 48.
        ''' </summary>
        Rule_Specialvalue = 45
        Rule_Specialvalue2 = 46
        Rule_Specialvalue3 = 47
        Rule_Specialvalue4 = 48
        ''' <summary>
        ''' Objectliteral uses eight codes, 49 to 56. The bare form comes first, then four
        ''' keyword-named forms at 50 to 53, then the numbered forms 2 to 4 at 54 to 56.
        ''' </summary>
        Rule_Objectliteral = 49
        Rule_Objectliteral_Object_type = 50
        Rule_Objectliteral_Directory = 51
        Rule_Objectliteral_Parameter_list_Lparen_Rparen = 52
        Rule_Objectliteral_Where_Lparen_Rparen = 53
        Rule_Objectliteral2 = 54
        Rule_Objectliteral3 = 55
        Rule_Objectliteral4 = 56
        Rule_Genericliteral = 57
        Rule_Genericliteral2 = 58
        Rule_Listvalue_Lparen_Rparen = 59
        Rule_Emptyablelist = 60
        Rule_Emptyablelist2 = 61
        ''' <summary>
        ''' Rule_Objecttype_Identifier at 62 and the bare Rule_Objecttype at 63 are followed by
        ''' three Reservedtypes codes, 64 to 66, one each for Snowflake, Database and Table.
        ''' </summary>
        Rule_Objecttype_Identifier = 62
        Rule_Objecttype = 63
        Rule_Reservedtypes_Snowflake = 64
        Rule_Reservedtypes_Database = 65
        Rule_Reservedtypes_Table = 66
        ''' <summary>
        ''' Rule_List to Rule_List3 take 67 to 69. As with the string list, Rule_Literallist_Comma
        ''' at 70 comes before the bare Rule_Literallist at 71.
        ''' </summary>
        Rule_List = 67
        Rule_List2 = 68
        Rule_List3 = 69
        Rule_Literallist_Comma = 70
        Rule_Literallist = 71
        Rule_Propertyname_Identifier = 72
        Rule_Propertyname = 73
        Rule_Reservedword_To = 74
        Rule_Propertyassigment_Eq = 75
        Rule_Propertyvalue = 76
        Rule_Propertyvalue2 = 77
        ''' <summary>
        ''' Two spellings appear. Assigment is used at 75, 78 to 83 and 253 to 255, and
        ''' Variableassignment at 85 to 87. A text search for one spelling misses the other, and
        ''' each name must be used exactly as written.
        ''' </summary>
        Rule_Assigment = 78
        Rule_Assigment2 = 79
        Rule_Assigmentlist_Comma = 80
        Rule_Assigmentlist = 81
        Rule_Optionalassigmentlist = 82
        Rule_Optionalassigmentlist2 = 83
        Rule_Dictionary_Dictionary_Lparen_Rparen = 84
        Rule_Variableassignmentlist_Comma = 85
        Rule_Variableassignmentlist = 86
        Rule_Variableassignment_Eq = 87
        Rule_Expressionorrows = 88
        Rule_Expressionorrows2 = 89
        Rule_Filelocation_Uri = 90
        Rule_Filelocation_File = 91
        Rule_Filelocationorstring = 92
        Rule_Filelocationorstring2 = 93
        Rule_Typename_Identifier = 94
        ''' <summary>
        ''' Rule_Type to Rule_Type2 take 95 to 99. In order they are the bare form, one
        ''' Integerliteral in parentheses, two comma-separated Integerliterals, Lparenmaxrparen, and
        ''' the numbered form.
        ''' </summary>
        Rule_Type = 95
        Rule_Type_Lparen_Integerliteral_Rparen = 96
        Rule_Type_Lparen_Integerliteral_Comma_Integerliteral_Rparen = 97
        Rule_Type_Lparenmaxrparen = 98
        Rule_Type2 = 99
        Rule_Optionalarray_Array = 100
        Rule_Optionalarray = 101
        ''' <summary>
        ''' Rule_Taggedsqlstm at 102 comes just before eleven Sqlstm codes. These are the bare
        ''' Rule_Sqlstm at 103, Rule_Sqlstm2 to Rule_Sqlstm10 at 104 to 112, and Rule_Sqlstm_Semi at
        ''' 113.
        ''' </summary>
        Rule_Taggedsqlstm = 102
        Rule_Sqlstm = 103
        Rule_Sqlstm2 = 104
        Rule_Sqlstm3 = 105
        Rule_Sqlstm4 = 106
        Rule_Sqlstm5 = 107
        Rule_Sqlstm6 = 108
        Rule_Sqlstm7 = 109
        Rule_Sqlstm8 = 110
        Rule_Sqlstm9 = 111
        Rule_Sqlstm10 = 112
        Rule_Sqlstm_Semi = 113
        ''' <summary>
        ''' Rule_Actionstm to Rule_Actionstm5 take 114 to 118. Each of the codes from 119 to 123
        ''' that follow has its own distinct base name.
        ''' </summary>
        Rule_Actionstm = 114
        Rule_Actionstm2 = 115
        Rule_Actionstm3 = 116
        Rule_Actionstm4 = 117
        Rule_Actionstm5 = 118
        Rule_Declareobject_Exclam = 119
        Rule_Query = 120
        Rule_Query2 = 121
        Rule_Query3 = 122
        Rule_Selectdynamic_Selectdynamic = 123
        ''' <summary>
        ''' This is the longest numbered run: the bare Rule_Dml at 124 plus Rule_Dml2 to Rule_Dml19
        ''' at 125 to 142, nineteen codes. The digit is one more than the distance from 124; for
        ''' example, Rule_Dml19 = 124 + 18 = 142.
        ''' </summary>
        Rule_Dml = 124
        Rule_Dml2 = 125
        Rule_Dml3 = 126
        Rule_Dml4 = 127
        Rule_Dml5 = 128
        Rule_Dml6 = 129
        Rule_Dml7 = 130
        Rule_Dml8 = 131
        Rule_Dml9 = 132
        Rule_Dml10 = 133
        Rule_Dml11 = 134
        Rule_Dml12 = 135
        Rule_Dml13 = 136
        Rule_Dml14 = 137
        Rule_Dml15 = 138
        Rule_Dml16 = 139
        Rule_Dml17 = 140
        Rule_Dml18 = 141
        Rule_Dml19 = 142
        ''' <summary>
        ''' Development covers 143 to 153, eleven codes. Rule_Declarationstm at 154 separates it
        ''' from the Ddl run.
        ''' </summary>
        Rule_Development = 143
        Rule_Development2 = 144
        Rule_Development3 = 145
        Rule_Development4 = 146
        Rule_Development5 = 147
        Rule_Development6 = 148
        Rule_Development7 = 149
        Rule_Development8 = 150
        Rule_Development9 = 151
        Rule_Development10 = 152
        Rule_Development11 = 153
        Rule_Declarationstm = 154
        ''' <summary>
        ''' Ddl spans 155 to 167 (thirteen codes), Createstm 168 to 177 (ten), and Dmlorddl 178 to
        ''' 180 (three), with the bare form first in each.
        ''' </summary>
        Rule_Ddl = 155
        Rule_Ddl2 = 156
        Rule_Ddl3 = 157
        Rule_Ddl4 = 158
        Rule_Ddl5 = 159
        Rule_Ddl6 = 160
        Rule_Ddl7 = 161
        Rule_Ddl8 = 162
        Rule_Ddl9 = 163
        Rule_Ddl10 = 164
        Rule_Ddl11 = 165
        Rule_Ddl12 = 166
        Rule_Ddl13 = 167
        Rule_Createstm = 168
        Rule_Createstm2 = 169
        Rule_Createstm3 = 170
        Rule_Createstm4 = 171
        Rule_Createstm5 = 172
        Rule_Createstm6 = 173
        Rule_Createstm7 = 174
        Rule_Createstm8 = 175
        Rule_Createstm9 = 176
        Rule_Createstm10 = 177
        Rule_Dmlorddl = 178
        Rule_Dmlorddl2 = 179
        Rule_Dmlorddl3 = 180
        Rule_Freesqlstm_Sql = 181
        ''' <summary>
        ''' Codes 182 to 189 include pairs where a keyword-named form is followed by the bare form
        ''' of the same base name. Examples are Rule_Try_Try at 186 with Rule_Try at 187, and
        ''' Rule_Catch_Catch at 188 with Rule_Catch at 189.
        ''' </summary>
        Rule_Beginstm_Begin_End = 182
        Rule_Begintrystm_Begin_Try_End = 183
        Rule_Optionalcatch_Begincatch_End = 184
        Rule_Optionalcatch = 185
        Rule_Try_Try = 186
        Rule_Try = 187
        Rule_Catch_Catch = 188
        Rule_Catch = 189
        ''' <summary>
        ''' Two separate codes name a transaction start, 190 with Start_Transaction and 191 with
        ''' Begin_Transaction, so code that handles only one of them misses the other.
        ''' </summary>
        Rule_Starttransactionstm_Start_Transaction = 190
        Rule_Starttransactionstm_Begin_Transaction = 191
        Rule_Commitstm_Commit = 192
        Rule_Rollbackstm_Rollback = 193
        Rule_Transaction_Transaction = 194
        Rule_Transaction = 195
        ''' <summary>
        ''' Throw and Raiserror each get one statement code, 196 and 197, followed by the two
        ''' Throwargument forms at 198 and 199.
        ''' </summary>
        Rule_Throwstm_Throw = 196
        Rule_Raisestm_Raiserror_Lparen_Rparen = 197
        Rule_Throwargument = 198
        Rule_Throwargument2 = 199
        Rule_Unionstm = 200
        Rule_Unionstm2 = 201
        ''' <summary>
        ''' Rule_Union_Union_All is 202 and Rule_Union_Union is 203. These are separate from
        ''' Rule_Combineoptionjointype_Union_All at 286 and Rule_Resultset_Union_Lparen_Rparen at
        ''' 347.
        ''' </summary>
        Rule_Union_Union_All = 202
        Rule_Union_Union = 203
        ''' <summary>
        ''' Selectstm has six codes, 204 to 209. The three Select forms, Select, Select2 and
        ''' Select3, sit at 204, 207 and 209, mixed in with Select_Semi at 205, the bare form at 206
        ''' and Select_Where at 208.
        ''' </summary>
        Rule_Selectstm_Select = 204
        Rule_Selectstm_Select_Semi = 205
        Rule_Selectstm = 206
        Rule_Selectstm_Select2 = 207
        Rule_Selectstm_Select_Where = 208
        Rule_Selectstm_Select3 = 209
        ''' <summary>
        ''' Fromclause has four codes, 210 to 213: two named by what follows From (Database, Schema)
        ''' and two plain From forms. Optionaldatabasename adds 214 to 216.
        ''' </summary>
        Rule_Fromclause_From_Database = 210
        Rule_Fromclause_From_Schema = 211
        Rule_Fromclause_From = 212
        Rule_Fromclause_From2 = 213
        Rule_Optionaldatabasename = 214
        Rule_Optionaldatabasename2 = 215
        Rule_Optionaldatabasename3 = 216
        ''' <summary>
        ''' Customselect holds five codes, 217 to 221. Rule_Columns at 222 is a single code,
        ''' separate from Rule_Informationtype_Columns at 308 and
        ''' Rule_Tablecolumns_Columns_Lparen_Rparen at 353.
        ''' </summary>
        Rule_Customselect = 217
        Rule_Customselect2 = 218
        Rule_Customselect3 = 219
        Rule_Customselect4 = 220
        Rule_Customselect5 = 221
        Rule_Columns = 222
        Rule_Tag_Ltlt_Gtgt = 223
        Rule_Tag = 224
        Rule_Columnnamelist_Comma = 225
        Rule_Columnnamelist = 226
        Rule_Columnname_Identifier = 227
        Rule_Columnlist_Comma = 228
        Rule_Columnlist = 229
        Rule_Columnalias = 230
        Rule_Columnalias2 = 231
        ''' <summary>
        ''' Rule_Column is 232, with the Calculate, Computed and Eq forms at 233 to 235 and
        ''' Rule_Column2 at 236. Rule_Column_Calculate is a different code from
        ''' Rule_Bundletype_Calculate at 247 and Rule_Calculatecombine_Calculate at 279.
        ''' </summary>
        Rule_Column = 232
        Rule_Column_Calculate = 233
        Rule_Column_Computed = 234
        Rule_Column_Eq = 235
        Rule_Column2 = 236
        Rule_Simplecolumn = 237
        Rule_Simplecolumnproperties = 238
        Rule_Simplecolumnlist_Comma = 239
        Rule_Simplecolumnlist = 240
        Rule_Columnproperties = 241
        ''' <summary>
        ''' Rule_Bundle_Bundle at 242 and Rule_Bundle at 243 are followed by five Bundletype codes,
        ''' 244 to 248, with the bare Rule_Bundletype last.
        ''' </summary>
        Rule_Bundle_Bundle = 242
        Rule_Bundle = 243
        Rule_Bundletype_None = 244
        Rule_Bundletype_Remove = 245
        Rule_Bundletype_Function_Identifier = 246
        Rule_Bundletype_Calculate = 247
        Rule_Bundletype = 248
        Rule_Nomerge_Nominusmerge = 249
        Rule_Nomerge = 250
        Rule_Defaultcombinevalue_Defaultminusvalue = 251
        Rule_Defaultcombinevalue = 252
        Rule_Columnassigmentlist_Comma = 253
        Rule_Columnassigmentlist = 254
        Rule_Columnassigment_Eq = 255
        ''' <summary>
        ''' Restriction takes 256 to 258. Top and its related forms continue from 259 to 274, and
        ''' Topargument alone takes five numbered codes, 261 to 265.
        ''' </summary>
        Rule_Restriction_All = 256
        Rule_Restriction_Distinct = 257
        Rule_Restriction = 258
        Rule_Top = 259
        Rule_Top2 = 260
        Rule_Topargument = 261
        Rule_Topargument2 = 262
        Rule_Topargument3 = 263
        Rule_Topargument4 = 264
        Rule_Topargument5 = 265
        ''' <summary>
        ''' Rown, Skipn and Topn, at 266 to 268, each carry Integerliteral in the name after their
        ''' keyword.
        ''' </summary>
        Rule_Rown_Row_Integerliteral = 266
        Rule_Skipn_Skip_Integerliteral = 267
        Rule_Topn_Top_Integerliteral = 268
        Rule_Duplicates_Duplicates = 269
        Rule_Only_Only = 270
        Rule_Only = 271
        Rule_Percent_Percent = 272
        Rule_Percent = 273
        Rule_Topover = 274
        ''' <summary>
        ''' Compare at 275 and Combine at 276 each have one statement code. The combine options
        ''' follow from 277 to 286, ending with four Combineoptionjointype codes for Left_Join,
        ''' Full_Join, Inner_Join and Union_All.
        ''' </summary>
        Rule_Comparestm_Compare = 275
        Rule_Combinestm_Combine = 276
        Rule_Combineby_By = 277
        Rule_Combineby = 278
        Rule_Calculatecombine_Calculate = 279
        Rule_Calculatecombine = 280
        Rule_Combineoptions_With = 281
        Rule_Combineoptions = 282
        Rule_Combineoptionjointype_Left_Join = 283
        Rule_Combineoptionjointype_Full_Join = 284
        Rule_Combineoptionjointype_Inner_Join = 285
        Rule_Combineoptionjointype_Union_All = 286
        ''' <summary>
        ''' Rows uses three codes, 287 to 289. The cell and row lists run from 290 to 299, ending
        ''' with Rule_Cell, Rule_Cell_Eq and Rule_Cell2.
        ''' </summary>
        Rule_Rows_Rows_Lparen_Rparen = 287
        Rule_Rows_Column = 288
        Rule_Rows_Row = 289
        Rule_Celllist_Comma = 290
        Rule_Celllist = 291
        Rule_Row_Lparen_Rparen = 292
        Rule_Rowlist = 293
        Rule_Rowlist2 = 294
        Rule_Optionalcomma_Comma = 295
        Rule_Optionalcomma = 296
        Rule_Cell = 297
        Rule_Cell_Eq = 298
        Rule_Cell2 = 299
        ''' <summary>
        ''' The select sources here are Integers_Between_And at 300, File at 301 and Information_In
        ''' at 306. The four Informationtype codes, 307 to 310, name Tables, Columns, Routines and
        ''' Statements.
        ''' </summary>
        Rule_Selectintegers_Integers_Between_And = 300
        Rule_Selectfile_File = 301
        Rule_Withcolumnnames_With_Column_Names = 302
        Rule_Withcolumnnames = 303
        Rule_Separator_Separator = 304
        Rule_Separator = 305
        Rule_Selectinformation_Information_In = 306
        Rule_Informationtype_Tables = 307
        Rule_Informationtype_Columns = 308
        Rule_Informationtype_Routines = 309
        Rule_Informationtype_Statements = 310
        ''' <summary>
        ''' Rule_File at 311 and Rule_Fileid_File at 312 are separate from Rule_Selectfile_File at
        ''' 301 and from the file statement codes at 742 and 744.
        ''' </summary>
        Rule_File = 311
        Rule_Fileid_File = 312
        ''' <summary>
        ''' Rule_Selectdifferences_Differences_Lparen_Rparen at 313 is followed by its two
        ''' Differencesoptions codes, With_All at 314 and bare at 315.
        ''' </summary>
        Rule_Selectdifferences_Differences_Lparen_Rparen = 313
        Rule_Differencesoptions_With_All = 314
        Rule_Differencesoptions = 315
        ''' <summary>
        ''' Withstm (316 and 317), Withlist (318 and 319) and the two Withitem forms (320 and 321)
        ''' are separate from Withcolumnnames at 302, Withbulkinsertoptions at 635 and Withoptions
        ''' at 974.
        ''' </summary>
        Rule_Withstm_With = 316
        Rule_Withstm = 317
        Rule_Withlist = 318
        Rule_Withlist2 = 319
        Rule_Withitem_Lparen_Rparen = 320
        Rule_Withitem_Lparen_Rparen2 = 321
        ''' <summary>
        ''' Codes 322 to 342 name tables and aliases. Materialize and Materializeinto each pair a
        ''' keyword form with a bare form: 324 with 325, and 326 with 327.
        ''' </summary>
        Rule_Databasename_Identifier = 322
        Rule_Tablename_Identifier = 323
        Rule_Materialize_Materialize = 324
        Rule_Materialize = 325
        Rule_Materializeinto_Into = 326
        Rule_Materializeinto = 327
        Rule_Tablealias = 328
        Rule_Tablealias2 = 329
        Rule_Tablealiasname_Identifier = 330
        Rule_Optionaltablealiasname = 331
        Rule_Optionaltablealiasname2 = 332
        Rule_Tablenamelist_Comma = 333
        Rule_Tablenamelist = 334
        Rule_Fromtablelist_Comma = 335
        Rule_Fromtablelist = 336
        Rule_Tablenameasalias = 337
        Rule_Emptyableexpressionlist = 338
        Rule_Emptyableexpressionlist2 = 339
        Rule_Expressionlistoptional_Lparen_Rparen = 340
        Rule_Expressionlistoptional = 341
        Rule_Fromtable = 342
        ''' <summary>
        ''' Resultset has five codes, 343 to 347, including the Openrowset and Union parenthesised
        ''' forms. Subquery has three, 348 to 350.
        ''' </summary>
        Rule_Resultset = 343
        Rule_Resultset_Lparen_Rparen = 344
        Rule_Resultset2 = 345
        Rule_Resultset_Openrowset_Lparen_Rparen = 346
        Rule_Resultset_Union_Lparen_Rparen = 347
        Rule_Subquery = 348
        Rule_Subquery2 = 349
        Rule_Subquery3 = 350
        Rule_Tablefilter_Filter_Lparen_Rparen = 351
        Rule_Tablefilter = 352
        Rule_Tablecolumns_Columns_Lparen_Rparen = 353
        Rule_Tablecolumns = 354
        Rule_Optionaladd_Add = 355
        Rule_Optionaladd = 356
        ''' <summary>
        ''' Joinlist takes 357 and 358, and Optionaljoinlist 359 and 360. Five join codes follow at
        ''' 361 to 365; the last, Unpivot_Lparen_For_In_Lparen_Rparen_Rparen, is the only one with
        ''' nested parentheses in its name.
        ''' </summary>
        Rule_Joinlist = 357
        Rule_Joinlist2 = 358
        Rule_Optionaljoinlist = 359
        Rule_Optionaljoinlist2 = 360
        Rule_Join_Join = 361
        Rule_Join_Cross_Join = 362
        Rule_Join_Cross_Apply = 363
        Rule_Join_Outer_Apply = 364
        Rule_Join_Unpivot_Lparen_For_In_Lparen_Rparen_Rparen = 365
        Rule_Crossfromtable = 366
        Rule_Crossfromtable_Where_Lparen_Rparen = 367
        ''' <summary>
        ''' On has two codes, 368 for On and 369 for Using. Usingdefinition, Usingoption and Option
        ''' continue through 377.
        ''' </summary>
        Rule_On_On = 368
        Rule_On_Using = 369
        Rule_Optionalon = 370
        Rule_Optionalon2 = 371
        Rule_Usingdefinition = 372
        Rule_Usingdefinition_Lparen_Rparen = 373
        Rule_Usingoption_Option_Lparen_Rparen = 374
        Rule_Usingoption = 375
        Rule_Option_Between = 376
        Rule_Option = 377
        Rule_Columnandaliaslist_Comma = 378
        Rule_Columnandaliaslist = 379
        Rule_Columnandalias = 380
        Rule_Optionalcolumnname = 381
        Rule_Optionalcolumnname2 = 382
        ''' <summary>
        ''' Checksnowflake (383 and 384) and Checksnowflakelimit (385 and 386) each pair a keyword
        ''' form with a bare form. They are separate from Rule_Reservedtypes_Snowflake at 64 and
        ''' Rule_Assertsnowflake_Snowflake at 898.
        ''' </summary>
        Rule_Checksnowflake_Check_Snowflake = 383
        Rule_Checksnowflake = 384
        Rule_Checksnowflakelimit_Limit_Integerliteral = 385
        Rule_Checksnowflakelimit = 386
        Rule_Whenpredicate_When = 387
        Rule_Whenpredicate = 388
        ''' <summary>
        ''' There are six Jointype codes, 389 to 394: Inner, Left, Right, Full, Anti and Semi. They
        ''' are separate from the four Joinsubtype codes at 399 to 402 and from
        ''' Combineoptionjointype at 283 to 286.
        ''' </summary>
        Rule_Jointype_Inner = 389
        Rule_Jointype_Left = 390
        Rule_Jointype_Right = 391
        Rule_Jointype_Full = 392
        Rule_Jointype_Anti = 393
        Rule_Jointype_Semi = 394
        Rule_Remote_Remote = 395
        Rule_Remote = 396
        Rule_Outer_Outer = 397
        Rule_Outer = 398
        Rule_Joinsubtype_Multi = 399
        Rule_Joinsubtype_Lookup = 400
        Rule_Joinsubtype_Filter = 401
        Rule_Joinsubtype = 402
        ''' <summary>
        ''' The Where, Group, Order, Having and Qualify clauses run from 403 to 421. Groupclause has
        ''' separate codes for Group_By at 405 and Group_By_All at 406, plus the bare form at 407.
        ''' </summary>
        Rule_Whereclause_Where = 403
        Rule_Whereclause = 404
        Rule_Groupclause_Group_By = 405
        Rule_Groupclause_Group_By_All = 406
        Rule_Groupclause = 407
        Rule_Orderby_Order_By = 408
        Rule_Optionalorderby = 409
        Rule_Optionalorderby2 = 410
        Rule_Orderlist_Comma = 411
        Rule_Orderlist = 412
        Rule_Orderitem = 413
        Rule_Orderitem_All = 414
        ''' <summary>
        ''' Sorttype has Asc at 415, Desc at 416 and the bare form at 417.
        ''' </summary>
        Rule_Sorttype_Asc = 415
        Rule_Sorttype_Desc = 416
        Rule_Sorttype = 417
        Rule_Havingclause_Having = 418
        Rule_Havingclause = 419
        Rule_Qualifyclause_Qualify = 420
        Rule_Qualifyclause = 421
        ''' <summary>
        ''' Expressionorpredicate has And at 422, Or at 423 and the bare form at 424, with the same
        ''' shape as Predicateconcat at 475 to 477.
        ''' </summary>
        Rule_Expressionorpredicate_And = 422
        Rule_Expressionorpredicate_Or = 423
        Rule_Expressionorpredicate = 424
        Rule_Predicatelistadvanced = 425
        ''' <summary>
        ''' The Predicateadvanced codes (426 to 451, twenty-six) and the Predicate codes (480 to
        ''' 504, twenty-five) carry matching suffixes, but the offset between them changes. Eq is
        ''' 426 against 480, a gap of 54. Is_Distinct_From is 450 against 503, a gap of 53, because
        ''' only the advanced run has Is_In_Lparen_Rparen at 449.
        ''' </summary>
        Rule_Predicateadvanced_Eq = 426
        Rule_Predicateadvanced_Lt = 427
        Rule_Predicateadvanced_Lteq = 428
        Rule_Predicateadvanced_Gt = 429
        Rule_Predicateadvanced_Gteq = 430
        Rule_Predicateadvanced_Ltgt = 431
        Rule_Predicateadvanced_Exclameq = 432
        Rule_Predicateadvanced_Ends_With = 433
        Rule_Predicateadvanced_Starts_With = 434
        Rule_Predicateadvanced_Contains = 435
        Rule_Predicateadvanced_Ends_With_Lparen_Rparen = 436
        Rule_Predicateadvanced_Starts_With_Lparen_Rparen = 437
        Rule_Predicateadvanced_Contains_Lparen_Rparen = 438
        Rule_Predicateadvanced_Like = 439
        Rule_Predicateadvanced_Between_And = 440
        Rule_Predicateadvanced_Is_Null = 441
        Rule_Predicateadvanced_Is_Undefined = 442
        Rule_Predicateadvanced_Is_Select_all = 443
        Rule_Predicateadvanced_In_Lparen_Rparen = 444
        Rule_Predicateadvanced_In = 445
        Rule_Predicateadvanced_In_Lparen_Rparen2 = 446
        Rule_Predicateadvanced_That_Lparen_Rparen = 447
        Rule_Predicateadvanced_Exists_Lparen_Rparen = 448
        Rule_Predicateadvanced_Is_In_Lparen_Rparen = 449
        Rule_Predicateadvanced_Is_Distinct_From = 450
        Rule_Predicateadvanced = 451
        ''' <summary>
        ''' Optionaladditionallimitadvanced (452 to 455) matches Optionaladditionallimit (505 to
        ''' 508) member for member at an offset of 53. The Exclusive and Inclusive codes at 456 to
        ''' 462 have no counterpart elsewhere.
        ''' </summary>
        Rule_Optionaladditionallimitadvanced_Lt = 452
        Rule_Optionaladditionallimitadvanced_Lteq = 453
        Rule_Optionaladditionallimitadvanced_Eq = 454
        Rule_Optionaladditionallimitadvanced = 455
        Rule_Exclusiveoptional = 456
        Rule_Exclusiveoptional2 = 457
        Rule_Exclusive_Exclusive = 458
        Rule_Exclusive_Excl = 459
        Rule_Inclusive_Inclusive = 460
        Rule_Inclusive_Incl = 461
        Rule_Inclusive = 462
        ''' <summary>
        ''' Expressionadvanced has four codes, 463 to 466, while Expression has only three, 513 to
        ''' 515, because no Rule_Expression_Times exists. As a result, Plus maps 463 to 513, an
        ''' offset of 50, but Multexpressionadvanced_Times maps 467 to 516 and
        ''' Unaryexpadvanced_Minus maps 471 to 520, an offset of 49.
        ''' </summary>
        Rule_Expressionadvanced_Plus = 463
        Rule_Expressionadvanced_Minus = 464
        Rule_Expressionadvanced = 465
        Rule_Expressionadvanced_Times = 466
        Rule_Multexpressionadvanced_Times = 467
        Rule_Multexpressionadvanced_Div = 468
        Rule_Multexpressionadvanced_Percent = 469
        Rule_Multexpressionadvanced = 470
        Rule_Unaryexpadvanced_Minus = 471
        Rule_Unaryexpadvanced_Plus = 472
        Rule_Unaryexpadvanced_Tilde = 473
        Rule_Unaryexpadvanced = 474
        ''' <summary>
        ''' Predicateconcat has And at 475, Or at 476 and the bare form at 477, followed by
        ''' Rule_Not_Not at 478 and the bare Rule_Not at 479.
        ''' </summary>
        Rule_Predicateconcat_And = 475
        Rule_Predicateconcat_Or = 476
        Rule_Predicateconcat = 477
        Rule_Not_Not = 478
        Rule_Not = 479
        Rule_Predicate_Eq = 480
        Rule_Predicate_Lt = 481
        Rule_Predicate_Lteq = 482
        Rule_Predicate_Gt = 483
        Rule_Predicate_Gteq = 484
        Rule_Predicate_Ltgt = 485
        Rule_Predicate_Exclameq = 486
        Rule_Predicate_Ends_With = 487
        Rule_Predicate_Starts_With = 488
        Rule_Predicate_Contains = 489
        Rule_Predicate_Ends_With_Lparen_Rparen = 490
        Rule_Predicate_Starts_With_Lparen_Rparen = 491
        Rule_Predicate_Contains_Lparen_Rparen = 492
        Rule_Predicate_Like = 493
        Rule_Predicate_Between_And = 494
        Rule_Predicate_Is_Null = 495
        Rule_Predicate_Is_Undefined = 496
        Rule_Predicate_Is_Select_all = 497
        Rule_Predicate_In_Lparen_Rparen = 498
        Rule_Predicate_In = 499
        Rule_Predicate_In_Lparen_Rparen2 = 500
        Rule_Predicate_That_Lparen_Rparen = 501
        Rule_Predicate_Exists_Lparen_Rparen = 502
        Rule_Predicate_Is_Distinct_From = 503
        Rule_Predicate = 504
        Rule_Optionaladditionallimit_Lt = 505
        Rule_Optionaladditionallimit_Lteq = 506
        Rule_Optionaladditionallimit_Eq = 507
        Rule_Optionaladditionallimit = 508
        ''' <summary>
        ''' Rule_Thatsubquery and Rule_Thatsubquery2 take 509 and 510, between the two limit runs
        ''' and the expression list.
        ''' </summary>
        Rule_Thatsubquery = 509
        Rule_Thatsubquery2 = 510
        ''' <summary>
        ''' Rule_Expressionlist_Comma at 511 and Rule_Expressionlist at 512 are separate from
        ''' Emptyableexpressionlist at 338 and 339 and Expressionlistoptional at 340 and 341.
        ''' </summary>
        Rule_Expressionlist_Comma = 511
        Rule_Expressionlist = 512
        Rule_Expression_Plus = 513
        Rule_Expression_Minus = 514
        Rule_Expression = 515
        Rule_Multexpression_Times = 516
        Rule_Multexpression_Div = 517
        Rule_Multexpression_Percent = 518
        Rule_Multexpression = 519
        Rule_Unaryexp_Minus = 520
        Rule_Unaryexp_Plus = 521
        Rule_Unaryexp_Tilde = 522
        Rule_Unaryexp = 523
        ''' <summary>
        ''' Collation takes 524 to 527: the Collate keyword form, two Optionalcollation forms, and
        ''' Collationname_Identifier.
        ''' </summary>
        Rule_Collation_Collate = 524
        Rule_Optionalcollation = 525
        Rule_Optionalcollation2 = 526
        Rule_Collationname_Identifier = 527
        ''' <summary>
        ''' Columnfilterclause has Where, Case and Filter forms with parentheses at 528 to 530 and
        ''' the bare form at 531. Rule_Tablefilter_Filter_Lparen_Rparen at 351 is a different code.
        ''' </summary>
        Rule_Columnfilterclause_Where_Lparen_Rparen = 528
        Rule_Columnfilterclause_Case_Lparen_Rparen = 529
        Rule_Columnfilterclause_Filter_Lparen_Rparen = 530
        Rule_Columnfilterclause = 531
        Rule_Additionaltable_Using_Lparen_Rparen = 532
        Rule_Additionaltable = 533
        Rule_Emptyableexpressionorpredicatelist = 534
        Rule_Emptyableexpressionorpredicatelist2 = 535
        ''' <summary>
        ''' Here the bare Rule_Expressionorpredicatelist at 536 comes before its Comma form at 537,
        ''' the reverse of pairs such as Stringlist at 15 and 16 or Expressionlist at 511 and 512.
        ''' </summary>
        Rule_Expressionorpredicatelist = 536
        Rule_Expressionorpredicatelist_Comma = 537
        ''' <summary>
        ''' Specialfunction has seven codes, 538 to 544: Cast, Convert, three parenthesised forms
        ''' with zero, one and two commas, a second Lparen_Rparen form at 543, and the bare form.
        ''' Four Specialfunctionname codes follow, for Left, Right, Replace and Concat.
        ''' </summary>
        Rule_Specialfunction_Cast_Lparen_As_Rparen = 538
        Rule_Specialfunction_Convert_Lparen_Comma_Rparen = 539
        Rule_Specialfunction_Lparen_Rparen = 540
        Rule_Specialfunction_Lparen_Comma_Rparen = 541
        Rule_Specialfunction_Lparen_Comma_Comma_Rparen = 542
        Rule_Specialfunction_Lparen_Rparen2 = 543
        Rule_Specialfunction = 544
        Rule_Specialfunctionname_Left = 545
        Rule_Specialfunctionname_Right = 546
        Rule_Specialfunctionname_Replace = 547
        Rule_Specialfunctionname_Concat = 548
        Rule_Optionalover = 549
        Rule_Optionalover2 = 550
        ''' <summary>
        ''' Codes 549 to 564 cover Over, Overdefinition, Dbfunction, String_agg, Withingroup and the
        ''' partition lists. Rule_Partitionword_Partition at 562 is separate from
        ''' Rule_Partition_Partition_Lparen_Rparen at 681.
        ''' </summary>
        Rule_Over_Over_Lparen_Rparen = 551
        Rule_Overdefinition = 552
        Rule_Dbfunction = 553
        Rule_Dbfunction2 = 554
        Rule_String_agg_String_agg_Lparen_Rparen = 555
        Rule_Withingroup_Within_Group_Lparen_Order_By_Rparen = 556
        Rule_Withingroup = 557
        Rule_Partitionlist = 558
        Rule_Partitionlist2 = 559
        Rule_Optionalcolumnnamelist = 560
        Rule_Optionalcolumnnamelist2 = 561
        Rule_Partitionword_Partition = 562
        Rule_Optionalby_By = 563
        Rule_Optionalby = 564
        ''' <summary>
        ''' Framing has six codes, 565 to 570, with the bare form first and Framing2 last. Frametype
        ''' Rows at 571 and Range at 572 are separate from Rule_Rows_Rows_Lparen_Rparen at 287 and
        ''' Rule_Framing_All_Rows at 567.
        ''' </summary>
        Rule_Framing = 565
        Rule_Framing_Previous_Rows = 566
        Rule_Framing_All_Rows = 567
        Rule_Framing_Next_Row = 568
        Rule_Framing_Previous_Row = 569
        Rule_Framing2 = 570
        Rule_Frametype_Rows = 571
        Rule_Frametype_Range = 572
        Rule_Framerange = 573
        Rule_Framerange2 = 574
        Rule_Start = 575
        Rule_Between_Between_And = 576
        ''' <summary>
        ''' The five Bound codes, 577 to 581, run in the order Unbounded_Preceding,
        ''' Integerliteral_Preceding, Current_Row, Integerliteral_Following, Unbounded_Following.
        ''' </summary>
        Rule_Bound_Unbounded_Preceding = 577
        Rule_Bound_Integerliteral_Preceding = 578
        Rule_Bound_Current_Row = 579
        Rule_Bound_Integerliteral_Following = 580
        Rule_Bound_Unbounded_Following = 581
        ''' <summary>
        ''' Rule_Case_Case_End at 582 is followed by three Iflparen forms, 583 to 585, with zero,
        ''' one and two commas before Rparen.
        ''' </summary>
        Rule_Case_Case_End = 582
        Rule_Case_Iflparen_Rparen = 583
        Rule_Case_Iflparen_Comma_Rparen = 584
        Rule_Case_Iflparen_Comma_Comma_Rparen = 585
        Rule_Casetype = 586
        Rule_Casetype2 = 587
        Rule_Casewhenlist = 588
        Rule_Casewhenlist2 = 589
        Rule_Casewhen_When_Then = 590
        Rule_Casewhen_Value_When = 591
        Rule_Caseelse_Else = 592
        Rule_Caseelse = 593
        ''' <summary>
        ''' Tdfunctionname has four codes, 594 to 597. Iiffunction has six, 598 to 603: Iif, then
        ''' Sumif, Maxif, Minif, Countif and Avgif.
        ''' </summary>
        Rule_Tdfunctionname_Td = 594
        Rule_Tdfunctionname_Ytd = 595
        Rule_Tdfunctionname_Qtd = 596
        Rule_Tdfunctionname_Mtd = 597
        Rule_Iiffunction_Iif = 598
        Rule_Iiffunction_Sumif = 599
        Rule_Iiffunction_Maxif = 600
        Rule_Iiffunction_Minif = 601
        Rule_Iiffunction_Countif = 602
        Rule_Iiffunction_Avgif = 603
        Rule_Style_Comma_Integerliteral = 604
        Rule_Style_Comma = 605
        Rule_Style = 606
        ''' <summary>
        ''' Style takes 604 to 606. Functionargumentsoptional (607 and 608) and
        ''' Functionarguments_Lparen_Rparen at 609 come before the Distinct pair.
        ''' </summary>
        Rule_Functionargumentsoptional = 607
        Rule_Functionargumentsoptional2 = 608
        Rule_Functionarguments_Lparen_Rparen = 609
        Rule_Distinct_Distinct = 610
        Rule_Distinct = 611
        ''' <summary>
        ''' Argumentlist has three codes: Comma at 612, bare at 613 and the numbered form at 614.
        ''' </summary>
        Rule_Argumentlist_Comma = 612
        Rule_Argumentlist = 613
        Rule_Argumentlist2 = 614
        Rule_Argumentitem = 615
        Rule_Argumentitem_Eq = 616
        Rule_Windowargument = 617
        ''' <summary>
        ''' Codes 618 to 625 cover Foreach, the two If forms, Else, While and Break.
        ''' Rule_Soloifstm_If at 620 and Rule_Ifelsestm_If at 621 are separate base names, not a
        ''' numbered pair.
        ''' </summary>
        Rule_Foreachclause_For_Each = 618
        Rule_Foreachclause = 619
        Rule_Soloifstm_If = 620
        Rule_Ifelsestm_If = 621
        Rule_Else_Else = 622
        Rule_Else = 623
        Rule_Whilestm_While = 624
        Rule_Breakstm_Break = 625
        ''' <summary>
        ''' Delete has two codes, Delete_From at 626 and Delete at 627, followed by Truncate_Table
        ''' at 628. Insert has two codes, with parentheses at 629 and without at 630.
        ''' </summary>
        Rule_Deletestm_Delete_From = 626
        Rule_Deletestm_Delete = 627
        Rule_Truncatestm_Truncate_Table = 628
        Rule_Insertstm_Insert_Lparen_Rparen = 629
        Rule_Insertstm_Insert = 630
        Rule_Insertvalues_Values_Lparen_Rparen = 631
        Rule_Insertvalues = 632
        Rule_Bulkstm_Bulk = 633
        Rule_Bulkinsertstm_Bulkinsert_From = 634
        Rule_Withbulkinsertoptions = 635
        Rule_Withbulkinsertoptions_Semi = 636
        ''' <summary>
        ''' Truncateordeleteand has Truncate_And at 637, Delete_And at 638 and the bare form at 639.
        ''' </summary>
        Rule_Truncateordeleteand_Truncate_And = 637
        Rule_Truncateordeleteand_Delete_And = 638
        Rule_Truncateordeleteand = 639
        ''' <summary>
        ''' Updatestm has four codes, 640 to 643: Update_Set, Update, Updateall and Updatehistory.
        ''' </summary>
        Rule_Updatestm_Update_Set = 640
        Rule_Updatestm_Update = 641
        Rule_Updatestm_Updateall = 642
        Rule_Updatestm_Updatehistory = 643
        Rule_Deleteandinsertstm_Deleteandinsert = 644
        Rule_Truncateandinsertstm_Truncateandinsert = 645
        ''' <summary>
        ''' Mergestm has Merge_Using_On at 646 and plain Merge at 647.
        ''' </summary>
        Rule_Mergestm_Merge_Using_On = 646
        Rule_Mergestm_Merge = 647
        ''' <summary>
        ''' Rule_Etlbasicoptions at 648 is followed by four keyword and bare pairs: Optionalidentity
        ''' at 649 and 650, Noaudit at 651 and 652, Nobk at 653 and 654, and Noalter at 655 and 656.
        ''' </summary>
        Rule_Etlbasicoptions = 648
        Rule_Optionalidentity_Lparen_Rparen = 649
        Rule_Optionalidentity = 650
        Rule_Noaudit_No_audit = 651
        Rule_Noaudit = 652
        Rule_Nobk_No_bk = 653
        Rule_Nobk = 654
        Rule_Noalter_No_alter = 655
        Rule_Noalter = 656
        ''' <summary>
        ''' Mergetype has eight codes, 657 to 664, with the bare form last. Rule_Mergetype_Update at
        ''' 663 and Rule_Mergetype_All at 661 are separate from the Updatestm codes and from
        ''' Rule_All_All at 677.
        ''' </summary>
        Rule_Mergetype_Upsert = 657
        Rule_Mergetype_Clone = 658
        Rule_Mergetype_Soft_Delete = 659
        Rule_Mergetype_History = 660
        Rule_Mergetype_All = 661
        Rule_Mergetype_Incremental = 662
        Rule_Mergetype_Update = 663
        Rule_Mergetype = 664
        Rule_Tableasalias = 665
        Rule_Tableasalias_As = 666
        ''' <summary>
        ''' Codes 665 to 676 hold Tableasalias and three When-clause families, each with a keyword
        ''' form and a bare form. Whennotmatchedbysourceaction then offers Update_Set at 675 and
        ''' Delete at 676.
        ''' </summary>
        Rule_Whenmatched_Whenmatched_Then_Update_Set = 667
        Rule_Whenmatched = 668
        Rule_Whenmatchedand_And = 669
        Rule_Whenmatchedand = 670
        Rule_Whennotmatched_Whennotmatchedthen_Insert_Lparen_Rparen_Values_Lparen_Rparen = 671
        Rule_Whennotmatched = 672
        Rule_Whennotmatchedbysource_Whennotmatchedbysource_Then = 673
        Rule_Whennotmatchedbysource = 674
        Rule_Whennotmatchedbysourceaction_Update_Set = 675
        Rule_Whennotmatchedbysourceaction_Delete = 676
        ''' <summary>
        ''' Codes 677 to 688 are All, Into, Partition, Optionalpartition, Optionalfrom and Source.
        ''' Source has three codes: bare at 686, Lparen_Rparen at 687 and numbered at 688.
        ''' </summary>
        Rule_All_All = 677
        Rule_All = 678
        Rule_Into_Into = 679
        Rule_Into = 680
        Rule_Partition_Partition_Lparen_Rparen = 681
        Rule_Optionalpartition = 682
        Rule_Optionalpartition2 = 683
        Rule_Optionalfrom_From = 684
        Rule_Optionalfrom = 685
        Rule_Source = 686
        Rule_Source_Lparen_Rparen = 687
        Rule_Source2 = 688
        ''' <summary>
        ''' The view codes run from 689 to 694. The Drop and Create statement codes come first, then
        ''' View, the Viewcontent pair and Viewname.
        ''' </summary>
        Rule_Dropviewstm_Drop_View = 689
        Rule_Createviewstm_Create_View = 690
        Rule_View = 691
        Rule_Viewcontent = 692
        Rule_Viewcontent2 = 693
        Rule_Viewname_Identifier = 694
        ''' <summary>
        ''' Extended property codes run from 695 to 704. The four target codes, 700 to 703, are
        ''' Procedure, Table, Column_Lparen_Rparen and Database.
        ''' </summary>
        Rule_Dropextendedpropertystm_Drop_Extended_Property_On = 695
        Rule_Createextendedpropertystm_Create_Extended_Property_On = 696
        Rule_Extendedpropertyvalue_As = 697
        Rule_Extendedpropertyvalue = 698
        Rule_Extendedpropertyvalue2 = 699
        Rule_Extendedpropertytarget_Procedure = 700
        Rule_Extendedpropertytarget_Table = 701
        Rule_Extendedpropertytarget_Column_Lparen_Rparen = 702
        Rule_Extendedpropertytarget_Database = 703
        Rule_Extendedpropertyname_Identifier = 704
        ''' <summary>
        ''' Procedure codes take 21 consecutive values, 705 to 725, starting with the Drop and
        ''' Create statements. Rule_Functionname_Identifier at 718 sits inside this run, away from
        ''' the function codes at 734 to 741.
        ''' </summary>
        Rule_Dropprocedurestm_Drop_Procedure = 705
        Rule_Createprocedurestm_Create_Procedure = 706
        Rule_Proceduretype_Main = 707
        Rule_Proceduretype = 708
        Rule_Procedure = 709
        Rule_Optionalprocedurename = 710
        Rule_Optionalprocedurename2 = 711
        Rule_Procedurebody = 712
        Rule_Procedurebody2 = 713
        Rule_Procedurebody3 = 714
        Rule_Procedureparams_Lparen_Rparen = 715
        Rule_Procedureparams = 716
        Rule_Procedurename_Identifier = 717
        Rule_Functionname_Identifier = 718
        Rule_Withoutlogger_Without_Logger = 719
        Rule_Withoutlogger = 720
        Rule_Parameterlist_Comma = 721
        Rule_Parameterlist = 722
        Rule_Parameterlist2 = 723
        Rule_Parameter = 724
        Rule_Parameter2 = 725
        ''' <summary>
        ''' Output has two keyword codes, Out at 726 and Output at 727, plus the bare form at 728.
        ''' As has As at 729 and Is at 730, plus the bare form at 731.
        ''' </summary>
        Rule_Output_Out = 726
        Rule_Output_Output = 727
        Rule_Output = 728
        Rule_As_As = 729
        Rule_As_Is = 730
        Rule_As = 731
        Rule_Defaultvalue_Eq = 732
        Rule_Defaultvalue = 733
        ''' <summary>
        ''' Function codes run from 734 to 741. The two Function signature forms are Returns at 736
        ''' and Returns_Table at 737.
        ''' </summary>
        Rule_Dropfunctionstm_Drop_Function = 734
        Rule_Createfunctionstm_Create_Function = 735
        Rule_Function_Lparen_Rparen_Returns = 736
        Rule_Function_Lparen_Rparen_Returns_Table = 737
        Rule_Returnstm_Return = 738
        Rule_Returnstm_Return2 = 739
        Rule_Functionbody = 740
        Rule_Functionbody2 = 741
        ''' <summary>
        ''' Rule_Filekey at 743 sits between Create_File at 742 and Drop_File at 744.
        ''' </summary>
        Rule_Createfilestm_Create_File = 742
        Rule_Filekey = 743
        Rule_Dropfilestm_Drop_File = 744
        ''' <summary>
        ''' Logger codes take twenty values, 745 to 764. Clausetype has four numbered codes, 755 to
        ''' 758, followed by six keyword codes, 759 to 764.
        ''' </summary>
        Rule_Declarelogger_Declare_Semi = 745
        Rule_Logger_Logger = 746
        Rule_Default_Default = 747
        Rule_Default = 748
        Rule_Loggername_Identifier = 749
        Rule_Optionalparameterlist_Lparen_Rparen = 750
        Rule_Optionalparameterlist = 751
        Rule_Loggerclauselist = 752
        Rule_Loggerclauselist2 = 753
        Rule_Loggerclause_Begin_End = 754
        Rule_Clausetype = 755
        Rule_Clausetype2 = 756
        Rule_Clausetype3 = 757
        Rule_Clausetype4 = 758
        Rule_Procedureinit_Procedure = 759
        Rule_Procedurefinalizization_Procedure = 760
        Rule_Statementinit_Statement = 761
        Rule_Statementfinalizization_Statement = 762
        Rule_Initialization_Initialization = 763
        Rule_Finalization_Finalization = 764
        ''' <summary>
        ''' Declare codes run from 765 to 773. Declarelist, Optionaldeclarelist, Variabledeclaration
        ''' and Variabledeclarationlist each have two codes.
        ''' </summary>
        Rule_Declarestm_Declare = 765
        Rule_Declarelist = 766
        Rule_Declarelist2 = 767
        Rule_Optionaldeclarelist = 768
        Rule_Optionaldeclarelist2 = 769
        Rule_Variabledeclaration = 770
        Rule_Variabledeclaration_Eq = 771
        Rule_Variabledeclarationlist_Comma = 772
        Rule_Variabledeclarationlist = 773
        ''' <summary>
        ''' Onoff has On at 774, Off at 775 and the bare form at 776. It is followed by the two Set
        ''' forms at 777 and 778 and Variablename at 779.
        ''' </summary>
        Rule_Onoff_On = 774
        Rule_Onoff_Off = 775
        Rule_Onoff = 776
        Rule_Setstm_Set = 777
        Rule_Setstm_Set2 = 778
        Rule_Variablename_Identifier = 779
        ''' <summary>
        ''' Execute codes run from 780 to 791. Executeword has separate codes for Execute at 785 and
        ''' Exec at 786, and Executeprocedurename has Load and Bulk forms at 783 and 784.
        ''' </summary>
        Rule_Executestm = 780
        Rule_Executestm_Eq = 781
        Rule_Executeprocedurename = 782
        Rule_Executeprocedurename_Load = 783
        Rule_Executeprocedurename_Bulk = 784
        Rule_Executeword_Execute = 785
        Rule_Executeword_Exec = 786
        Rule_Execparams_Comma = 787
        Rule_Execparams = 788
        Rule_Execparams2 = 789
        Rule_Execparam = 790
        Rule_Execparam_Eq = 791
        ''' <summary>
        ''' Create table has a parenthesised form at 792 and a plain form at 793, followed by the
        ''' Fact pair, the Optionalrows pair, and Drop_Table at 798.
        ''' </summary>
        Rule_Createtablestm_Create_Table_Lparen_Rparen = 792
        Rule_Createtablestm_Create_Table = 793
        Rule_Fact_Fact = 794
        Rule_Fact = 795
        Rule_Optionalrows = 796
        Rule_Optionalrows2 = 797
        Rule_Droptablestm_Drop_Table = 798
        ''' <summary>
        ''' Oralterorreplace lists Or_Alter at 799 before Or_Replace at 800. Orreplace at 912 and
        ''' 913 lists the same two keywords in the opposite order.
        ''' </summary>
        Rule_Oralterorreplace_Or_Alter = 799
        Rule_Oralterorreplace_Or_Replace = 800
        Rule_Oralterorreplace = 801
        Rule_Ifexists_If_Exists = 802
        Rule_Ifexists = 803
        Rule_Ifnotexists_If_Not_Exists = 804
        Rule_Ifnotexists = 805
        ''' <summary>
        ''' Codes 806 to 819 cover create-column lists and table constraints. Tableconstraint has
        ''' Constraint at 810, Index at 811 and the bare form at 812.
        ''' </summary>
        Rule_Createcolumnlist_Comma = 806
        Rule_Createcolumnlist = 807
        Rule_Createcolumn = 808
        Rule_Createcolumn2 = 809
        Rule_Tableconstraint_Constraint = 810
        Rule_Tableconstraint_Index = 811
        Rule_Tableconstraint = 812
        Rule_Optionalconstraintname = 813
        Rule_Optionalconstraintname2 = 814
        Rule_Constraintname_Identifier = 815
        Rule_Tableconstraintdefinition = 816
        Rule_Tableconstraintdefinition2 = 817
        Rule_Tableconstraintdefinition3 = 818
        Rule_Tableconstraintdefinition4 = 819
        ''' <summary>
        ''' Codes 820 to 835 cover column definitions and constraint lists. Columnconstraint takes
        ''' six numbered codes, 830 to 835.
        ''' </summary>
        Rule_Columndefinition = 820
        Rule_Createcolumndefinition = 821
        Rule_Createcolumndefinition_As = 822
        Rule_Optionaltype = 823
        Rule_Optionaltype2 = 824
        Rule_Optionalconstraintlist = 825
        Rule_Optionalconstraintlist2 = 826
        Rule_Constraintlist = 827
        Rule_Constraintlist2 = 828
        Rule_Checkconstraint_Check_Lparen_Rparen = 829
        Rule_Columnconstraint = 830
        Rule_Columnconstraint2 = 831
        Rule_Columnconstraint3 = 832
        Rule_Columnconstraint4 = 833
        Rule_Columnconstraint5 = 834
        Rule_Columnconstraint6 = 835
        ''' <summary>
        ''' Identityconstraint has three codes, 838 to 840: Identity, Identity_Lparen_Comma_Rparen
        ''' and Auto_increment. Integervalue has sign forms: Minus at 841, Plus at 842 and unsigned
        ''' at 843.
        ''' </summary>
        Rule_Nullnotnull_Null = 836
        Rule_Nullnotnull_Not_Null = 837
        Rule_Identityconstraint_Identity = 838
        Rule_Identityconstraint_Identity_Lparen_Comma_Rparen = 839
        Rule_Identityconstraint_Auto_increment = 840
        Rule_Integervalue_Minus_Integerliteral = 841
        Rule_Integervalue_Plus_Integerliteral = 842
        Rule_Integervalue_Integerliteral = 843
        Rule_Defaultconstraint_Default = 844
        Rule_Uniqueconstraint = 845
        ''' <summary>
        ''' Uniquetype has Primary_Key at 846, Unique at 847 and Nonunique at 848. These are
        ''' separate from Rule_Unique_Unique at 910.
        ''' </summary>
        Rule_Uniquetype_Primary_Key = 846
        Rule_Uniquetype_Unique = 847
        Rule_Uniquetype_Nonunique = 848
        ''' <summary>
        ''' Clusteredtype takes 849 to 851. Constraint columns and foreign keys run from 852 to 862.
        ''' </summary>
        Rule_Clusteredtype_Clustered = 849
        Rule_Clusteredtype_Nonclustered = 850
        Rule_Clusteredtype = 851
        Rule_Constraintcolumns_Lparen_Rparen = 852
        Rule_Constraintcolumns = 853
        Rule_Foreignconstraint_References = 854
        Rule_Defaultcolumnconstraint_For = 855
        Rule_Optionalforeignkey_Foreign_Key_Lparen_Rparen = 856
        Rule_Optionalforeignkey = 857
        Rule_Referencedcolumns_Lparen_Rparen = 858
        Rule_Referencedcolumns = 859
        Rule_Constraintcolumnlist_Comma = 860
        Rule_Constraintcolumnlist = 861
        Rule_Constraintcolumn = 862
        ''' <summary>
        ''' Rule_Altertableallconstraintsstm_Alter_Table_Constraint_All at 863 is followed by the
        ''' check options at 864 to 868 and the on-delete options at 869 to 874.
        ''' </summary>
        Rule_Altertableallconstraintsstm_Alter_Table_Constraint_All = 863
        Rule_Checkornocheck_Check = 864
        Rule_Checkornocheck_Nocheck = 865
        Rule_Withcheckornocheck_With_Check = 866
        Rule_Withcheckornocheck_With_Nocheck = 867
        Rule_Withcheckornocheck = 868
        Rule_Ondelete_On_Delete = 869
        Rule_Ondelete = 870
        Rule_Ondeleteoption_Cascade = 871
        Rule_Ondeleteoption_Set_Null = 872
        Rule_Ondeleteoption_Set_Default = 873
        Rule_Ondeleteoption_Noaction = 874
        ''' <summary>
        ''' Rule_Altertablestm_Alter_Table at 875 is followed by six Tablealteration codes, 876 to
        ''' 881: Add, Alter_Column, Drop_Column, Drop_Constraint, Drop_Index and Lparen_Rparen.
        ''' </summary>
        Rule_Altertablestm_Alter_Table = 875
        Rule_Tablealteration_Add = 876
        Rule_Tablealteration_Alter_Column = 877
        Rule_Tablealteration_Drop_Column = 878
        Rule_Tablealteration_Drop_Constraint = 879
        Rule_Tablealteration_Drop_Index = 880
        Rule_Tablealteration_Lparen_Rparen = 881
        ''' <summary>
        ''' Ifnotexistsorreplace (882 to 884) is separate from Ifnotexists at 804 and 805.
        ''' </summary>
        Rule_Ifnotexistsorreplace_If_Not_Exists = 882
        Rule_Ifnotexistsorreplace_Or_Replace = 883
        Rule_Ifnotexistsorreplace = 884
        Rule_Username_Identifier = 885
        ''' <summary>
        ''' Schema codes take 885 to 889. There are two create forms: Create_Schema at 886 and
        ''' Create_Schema_Authorization at 887.
        ''' </summary>
        Rule_Createschemastm_Create_Schema = 886
        Rule_Createschemastm_Create_Schema_Authorization = 887
        Rule_Schemaname_Identifier = 888
        Rule_Dropschemastm_Drop_Schema = 889
        ''' <summary>
        ''' Codes 890 and 891 belong to two different base names, Executedynamicstm and
        ''' Executedynamicsqlstm, not to a numbered pair.
        ''' </summary>
        Rule_Executedynamicstm_Execute_Lparen_Rparen = 890
        Rule_Executedynamicsqlstm_Execute_Dynamic = 891
        Rule_Printstm_Print = 892
        ''' <summary>
        ''' Assert codes run from 893 to 904. There are two Assertstm forms (with Else at 893 and
        ''' without at 894), three Assertelse codes, and the condition and predicate codes after
        ''' them.
        ''' </summary>
        Rule_Assertstm_Assert_Else = 893
        Rule_Assertstm_Assert = 894
        Rule_Assertelse = 895
        Rule_Assertelse2 = 896
        Rule_Assertelse3 = 897
        Rule_Assertsnowflake_Snowflake = 898
        Rule_Assertcondition = 899
        Rule_Assertcondition2 = 900
        Rule_Assertpredicate = 901
        Rule_Assertexists_That_Exists = 902
        Rule_Allrows_All_Rows = 903
        Rule_Allrows = 904
        ''' <summary>
        ''' Index codes run from 905 to 918. Optionalindexname and Indexname come first, then the
        ''' Drop_Index_On and Create_Index_On statements.
        ''' </summary>
        Rule_Optionalindexname = 905
        Rule_Optionalindexname2 = 906
        Rule_Indexname_Identifier = 907
        Rule_Dropindexstm_Drop_Index_On = 908
        Rule_Createindexstm_Create_Index_On_Lparen_Rparen = 909
        Rule_Unique_Unique = 910
        Rule_Unique = 911
        Rule_Orreplace_Or_Replace = 912
        Rule_Orreplace_Or_Alter = 913
        Rule_Orreplace = 914
        Rule_Includeindexcolumns_Include_Lparen_Rparen = 915
        Rule_Includeindexcolumns = 916
        Rule_Partialindex_Where = 917
        Rule_Partialindex = 918
        Rule_Dbname_Identifier = 919
        ''' <summary>
        ''' Database codes run from 919 to 932. Databaseparametervalue has On at 926, Off at 927 and
        ''' the bare form at 928, and Termination has No_wait at 931 and Rollback_Immediate at 932.
        ''' </summary>
        Rule_Createdatabasestm_Create_Database = 920
        Rule_Dropdatabasestm_Drop_Database = 921
        Rule_Alterdatabasestm_Alter_Database = 922
        Rule_Databasealteration = 923
        Rule_Databasealteration_Set_Semi = 924
        Rule_Databaseparameter_Identifier = 925
        Rule_Databaseparametervalue_On = 926
        Rule_Databaseparametervalue_Off = 927
        Rule_Databaseparametervalue = 928
        Rule_Alterdatabasetermination_With = 929
        Rule_Alterdatabasetermination = 930
        Rule_Termination_No_wait = 931
        Rule_Termination_Rollback_Immediate = 932
        ''' <summary>
        ''' Use, Kill, Createlinkedserver and Updatestatistics each have one code, 933 to 936. The
        ''' index list and Fullscanoption codes follow at 937 to 942.
        ''' </summary>
        Rule_Usedatabasestm_Use = 933
        Rule_Killstm_Kill = 934
        Rule_Createlinkedserverstm_Create_Linkedserver_With_Lparen_Rparen = 935
        Rule_Updatestatisticsstm_Updatestatistics = 936
        Rule_Indexlist_Comma = 937
        Rule_Indexlist = 938
        Rule_Optionalindexlist_Lparen_Rparen = 939
        Rule_Optionalindexlist = 940
        Rule_Fullscanoption_Withfullscan = 941
        Rule_Fullscanoption = 942
        ''' <summary>
        ''' Line codes run from 943 to 955, with Line to Line4 at 943 to 946 and Propertynameequal
        ''' at 947.
        ''' </summary>
        Rule_Line = 943
        Rule_Line2 = 944
        Rule_Line3 = 945
        Rule_Line4 = 946
        Rule_Propertynameequal_Set_property_name_equal = 947
        Rule_Lineliteral = 948
        Rule_Lineliteral2 = 949
        Rule_Objectlinelist = 950
        Rule_Objectlinelist2 = 951
        Rule_Objectline = 952
        Rule_Objectline2 = 953
        Rule_Optionalstring = 954
        Rule_Optionalstring2 = 955
        ''' <summary>
        ''' Workflow codes run from 956 to 970. The Worflow spelling at 957 to 961 must be used as
        ''' written, and Workflowitem has five codes, 962 to 966.
        ''' </summary>
        Rule_Workflow_Lparen_Rparen = 956
        Rule_Worflowname = 957
        Rule_Worflowname2 = 958
        Rule_Worflowtype_Workflow = 959
        Rule_Worflowtype_Parallel = 960
        Rule_Worflowtype_Async = 961
        Rule_Workflowitem = 962
        Rule_Workflowitem_Procedure = 963
        Rule_Workflowitem2 = 964
        Rule_Workflowitem3 = 965
        Rule_Workflowitem_Bulk = 966
        Rule_Workflowexecparams_Lparen_Rparen = 967
        Rule_Workflowexecparams = 968
        Rule_Workflowitemlist_Comma = 969
        Rule_Workflowitemlist = 970
        ''' <summary>
        ''' Codes 971 to 981 cover Csv and the option lists. Optionname has Identifier at 976 and
        ''' Separator at 977, separate from Rule_Separator_Separator at 304.
        ''' </summary>
        Rule_Csv_Csv_As = 971
        Rule_Withoptionsoptional = 972
        Rule_Withoptionsoptional2 = 973
        Rule_Withoptions_With = 974
        Rule_Withoptions_With_Lparen_Rparen = 975
        Rule_Optionname_Identifier = 976
        Rule_Optionname_Separator = 977
        Rule_Parameteroption = 978
        Rule_Parameteroption_Eq = 979
        Rule_Parameteroptionlist_Comma = 980
        Rule_Parameteroptionlist = 981
        Rule_Export_Export = 982
        Rule_Exportexcel_Excel = 983
        Rule_Dataset_Comma = 984
        Rule_Dataset = 985
        Rule_Datasettable_Lparen_Rparen = 986
        Rule_Run_Run = 987
        Rule_Cmd_Cmd = 988
        ''' <summary>
        ''' The Cmdliteral codes (989 to 995) have the same shape as the Literal codes at 17 and on.
        ''' Integerliteral maps 17 to 989 and the bare form maps 20 to 992, an offset of 972.
        ''' Booleanliteral maps 22 to 993, an offset of 971, because Cmdliteral has no Dateliteral.
        ''' </summary>
        Rule_Cmdliteral_Integerliteral = 989
        Rule_Cmdliteral_Hexliteral = 990
        Rule_Cmdliteral_Realliteral = 991
        Rule_Cmdliteral = 992
        Rule_Cmdliteral_Booleanliteral = 993
        Rule_Cmdliteral_Null = 994
        Rule_Cmdliteral_Identifier = 995
        Rule_Cmdliterallist = 996
        Rule_Cmdliterallist2 = 997
        ''' <summary>
        ''' Codes 998 to 1004 cover Info, Elementproperties, Elements, Element and Collection.
        ''' Rule_Collection_Collection at 1004 is the highest value, so the next unused code is
        ''' 1005.
        ''' </summary>
        Rule_Info_Info = 998
        Rule_Elementproperties_Lparen_Rparen = 999
        Rule_Elementproperties = 1000
        Rule_Elements = 1001
        Rule_Elements2 = 1002
        Rule_Element = 1003
        Rule_Collection_Collection = 1004
    End Enum

End Class
