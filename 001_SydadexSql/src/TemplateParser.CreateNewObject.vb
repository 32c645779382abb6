' Turns each parser reduction into the object that stands for it, by reading the reduction's rule
' index and calling the one handler listed for that index. CreateNewObject is the single entry
' point: it switches on Rule.Index over 1005 contiguous cases numbered 0 to 1004. Each case passes
' the reduction's Tokens and the caller's config to exactly one CreateRule_ handler, and the
' handler's return value goes back to the caller unchanged, typed as Object. The same config
' instance reaches every handler, so any state it carries is shared by all reductions built with
' it. Case numbers are the only link between a rule and its handler, so this table and the
' parser's rule order must change together.
Imports Sydadex.Sql.GoldParser

Partial Friend MustInherit Class TemplateParser

    ''' <summary>
    ''' Gets its result by reading TheReduction.Rule.Index, running the single matching Case and
    ''' returning what that handler returned. The return type is Object, so callers must cast to
    ''' whatever the chosen handler builds. Because it is Protected inside a MustInherit class, only
    ''' this class and classes derived from it can call it. There is no Try block, so an exception
    ''' thrown inside any handler passes straight out of this method and no result is returned.
    ''' config is never read here; it is only forwarded.
    ''' </summary>
    Protected Function CreateNewObject(ByVal TheReduction As Sydadex.Sql.GoldParser.Reduction, ByVal config As Config) As Object
        ' Starts as Nothing and is overwritten only inside a matching Case. The Select has no Case
        ' Else, so an index outside 0 to 1004, such as 1005 or -1, matches nothing and the method
        ' returns Nothing without raising an error. A handler that itself returns Nothing produces
        ' the same value, so a caller that receives Nothing cannot tell an unmatched index from an
        ' empty handler result.
        Dim result As Object = Nothing

        ' The With block evaluates TheReduction once, and every .Rule and .Tokens below refers to
        ' that same instance. If TheReduction is Nothing, the member access in the Select
        ' expression raises a NullReferenceException before any handler is chosen, so callers must
        ' pass a real reduction.
        With TheReduction
            ' Select Case evaluates .Rule.Index once and compares it with the literal numbers
            ' below in order; the first equal one wins and VB never falls through to the next
            ' Case. The numbers must equal the indexes the parser gives its rules. For example, a
            ' reduction whose rule index is 17 runs only CreateRule_Literal_Integerliteral. If the
            ' rule list were reordered, index 17 would still run that handler even for a different
            ' rule. If a number were listed twice, only its first Case could ever run.
            Select Case .Rule.Index

                ' Indexes 0 to 3 go to the four CreateRule_Inicio handlers. Every Case in this
                ' table passes the same two arguments: the reduction's own Tokens and the caller's
                ' config. None of the Cases looks inside the tokens, so whatever token count or
                ' order a handler expects is that handler's own precondition, not something this
                ' switch checks.
                Case 0
                    result = CreateRule_Inicio(.Tokens, config)

                Case 1
                    result = CreateRule_Inicio_Sydadex_deserialize(.Tokens, config)

                Case 2
                    result = CreateRule_Inicio_Sydadex_deserialize_into(.Tokens, config)

                Case 3
                    result = CreateRule_Inicio_Sydadex_clean_code(.Tokens, config)

                ' Indexes 4 to 7 pair a base name with a handler carrying a 2 suffix: 4 and 5 are
                ' CreateRule_Programa and CreateRule_Programa2, and 6 and 7 are CreateRule_Sqlstms
                ' and CreateRule_Sqlstms2. A suffixed handler is a separate entry with its own
                ' index, so editing CreateRule_Sqlstms has no effect on a reduction with index 7.
                Case 4
                    result = CreateRule_Programa(.Tokens, config)

                Case 5
                    result = CreateRule_Programa2(.Tokens, config)

                Case 6
                    result = CreateRule_Sqlstms(.Tokens, config)

                Case 7
                    result = CreateRule_Sqlstms2(.Tokens, config)

                ' Indexes 8 to 11 cover CreateRule_Object_Lparen_Rparen, CreateRule_Object,
                ' CreateRule_Deserializable and CreateRule_Deserializable2. After a handler
                ' returns, control leaves the Select, so index 8 never also runs the handler for
                ' 9, even though the two sit next to each other.
                Case 8
                    result = CreateRule_Object_Lparen_Rparen(.Tokens, config)

                Case 9
                    result = CreateRule_Object(.Tokens, config)

                Case 10
                    result = CreateRule_Deserializable(.Tokens, config)

                Case 11
                    result = CreateRule_Deserializable2(.Tokens, config)

                ' Indexes 12 to 16 form a block of five: two CreateRule_Stringvalue handlers, one
                ' CreateRule_Textliteralvalue handler and two CreateRule_Stringlist handlers.
                ' Index 15 runs CreateRule_Stringlist_Comma and index 16 runs
                ' CreateRule_Stringlist. The local result is the only variable here and it starts
                ' at Nothing on every call, so this method carries nothing from one reduction to
                ' the next; combining results across reductions is left to whoever calls it.
                Case 12
                    result = CreateRule_Stringvalue_Stringliteral(.Tokens, config)

                Case 13
                    result = CreateRule_Stringvalue_Textliteral(.Tokens, config)

                Case 14
                    result = CreateRule_Textliteralvalue_Textliteral(.Tokens, config)

                Case 15
                    result = CreateRule_Stringlist_Comma(.Tokens, config)

                Case 16
                    result = CreateRule_Stringlist(.Tokens, config)

                ' Indexes 17 to 27 are eleven consecutive CreateRule_Literal handlers. Index 23
                ' lands on CreateRule_Literal_File_content and index 27 on CreateRule_Literal2. If
                ' the parser gained a new rule at position 20, CreateRule_Literal would move to 21
                ' and every later number would shift up by one. Every Case below it would then
                ' have to be renumbered to keep routing correctly.
                Case 17
                    result = CreateRule_Literal_Integerliteral(.Tokens, config)

                Case 18
                    result = CreateRule_Literal_Hexliteral(.Tokens, config)

                Case 19
                    result = CreateRule_Literal_Realliteral(.Tokens, config)

                Case 20
                    result = CreateRule_Literal(.Tokens, config)

                Case 21
                    result = CreateRule_Literal_Dateliteral(.Tokens, config)

                Case 22
                    result = CreateRule_Literal_Booleanliteral(.Tokens, config)

                Case 23
                    result = CreateRule_Literal_File_content(.Tokens, config)

                Case 24
                    result = CreateRule_Literal_Null(.Tokens, config)

                Case 25
                    result = CreateRule_Literal_Select_all(.Tokens, config)

                Case 26
                    result = CreateRule_Literal_Undefined(.Tokens, config)

                Case 27
                    result = CreateRule_Literal2(.Tokens, config)

                ' Indexes 28 and 29 go to the two CreateRule_Negativeliteral handlers, one named
                ' for Minus_Integerliteral and one for Minus_Realliteral. Both receive their
                ' reduction's whole Tokens, so which tokens a handler reads or skips is decided
                ' inside the handler, not by this switch.
                Case 28
                    result = CreateRule_Negativeliteral_Minus_Integerliteral(.Tokens, config)

                Case 29
                    result = CreateRule_Negativeliteral_Minus_Realliteral(.Tokens, config)

                ' Indexes 30 to 38 cover the Expressionliteral, Expressionliteraldefinition,
                ' Expressiondefinition and Expressionlistvalue handlers. Index 32 runs
                ' CreateRule_Expressionliteral_Plus, yet index 33 runs
                ' CreateRule_Expressionliteral3. The numeric suffix counts only handlers without
                ' an extra name part, so a handler's name never gives its index; the Case number
                ' is the only reliable source.
                Case 30
                    result = CreateRule_Expressionliteral(.Tokens, config)

                Case 31
                    result = CreateRule_Expressionliteral2(.Tokens, config)

                Case 32
                    result = CreateRule_Expressionliteral_Plus(.Tokens, config)

                Case 33
                    result = CreateRule_Expressionliteral3(.Tokens, config)

                Case 34
                    result = CreateRule_Expressionliteraldefinition_Expression_Lparen_Rparen(.Tokens, config)

                Case 35
                    result = CreateRule_Expressiondefinition(.Tokens, config)

                Case 36
                    result = CreateRule_Expressiondefinition2(.Tokens, config)

                Case 37
                    result = CreateRule_Expressionlistvalue_Expression_list_Lparen_Rparen(.Tokens, config)

                Case 38
                    result = CreateRule_Expressionlistvalue_Lbrace_Rbrace(.Tokens, config)

                ' Indexes 39 to 48 go to six Value handlers (39 to 44), then four Specialvalue
                ' handlers (45 to 48). The two Value_Lparen_Rparen handlers sit at 39 and 40,
                ' ahead of the plain CreateRule_Value at 41. Index 44 therefore reaches
                ' CreateRule_Value4, and index 45 is the first Specialvalue handler.
                Case 39
                    result = CreateRule_Value_Lparen_Rparen(.Tokens, config)

                Case 40
                    result = CreateRule_Value_Lparen_Rparen2(.Tokens, config)

                Case 41
                    result = CreateRule_Value(.Tokens, config)

                Case 42
                    result = CreateRule_Value2(.Tokens, config)

                Case 43
                    result = CreateRule_Value3(.Tokens, config)

                Case 44
                    result = CreateRule_Value4(.Tokens, config)

                Case 45
                    result = CreateRule_Specialvalue(.Tokens, config)

                Case 46
                    result = CreateRule_Specialvalue2(.Tokens, config)

                Case 47
                    result = CreateRule_Specialvalue3(.Tokens, config)

                Case 48
                    result = CreateRule_Specialvalue4(.Tokens, config)

                ' Indexes 49 to 58 cover eight Objectliteral handlers and two Genericliteral
                ' handlers. Index 52 runs CreateRule_Objectliteral_Parameter_list_Lparen_Rparen
                ' and index 53 runs CreateRule_Objectliteral_Where_Lparen_Rparen.
                ' CreateRule_Objectliteral2 to CreateRule_Objectliteral4 take 54 to 56, so
                ' Objectliteral N sits at 52 + N for N from 2 to 4.
                Case 49
                    result = CreateRule_Objectliteral(.Tokens, config)

                Case 50
                    result = CreateRule_Objectliteral_Object_type(.Tokens, config)

                Case 51
                    result = CreateRule_Objectliteral_Directory(.Tokens, config)

                Case 52
                    result = CreateRule_Objectliteral_Parameter_list_Lparen_Rparen(.Tokens, config)

                Case 53
                    result = CreateRule_Objectliteral_Where_Lparen_Rparen(.Tokens, config)

                Case 54
                    result = CreateRule_Objectliteral2(.Tokens, config)

                Case 55
                    result = CreateRule_Objectliteral3(.Tokens, config)

                Case 56
                    result = CreateRule_Objectliteral4(.Tokens, config)

                Case 57
                    result = CreateRule_Genericliteral(.Tokens, config)

                Case 58
                    result = CreateRule_Genericliteral2(.Tokens, config)

                ' Index 59 runs CreateRule_Listvalue_Lparen_Rparen, and 60 and 61 run the two
                ' CreateRule_Emptyablelist handlers. Whether an empty list comes back as an object
                ' or as Nothing is decided by those handlers; this method passes their value
                ' through without checking it.
                Case 59
                    result = CreateRule_Listvalue_Lparen_Rparen(.Tokens, config)

                Case 60
                    result = CreateRule_Emptyablelist(.Tokens, config)

                Case 61
                    result = CreateRule_Emptyablelist2(.Tokens, config)

                ' Indexes 62 and 63 go to CreateRule_Objecttype_Identifier and
                ' CreateRule_Objecttype. Indexes 64 to 66 go to three Reservedtypes handlers,
                ' suffixed Snowflake, Database and Table. Index 65, for example, returns exactly
                ' what CreateRule_Reservedtypes_Database returns.
                Case 62
                    result = CreateRule_Objecttype_Identifier(.Tokens, config)

                Case 63
                    result = CreateRule_Objecttype(.Tokens, config)

                Case 64
                    result = CreateRule_Reservedtypes_Snowflake(.Tokens, config)

                Case 65
                    result = CreateRule_Reservedtypes_Database(.Tokens, config)

                Case 66
                    result = CreateRule_Reservedtypes_Table(.Tokens, config)

                ' Indexes 67 to 69 are CreateRule_List, CreateRule_List2 and CreateRule_List3, and
                ' 70 and 71 are the two Literallist handlers. Each reduction causes exactly one
                ' handler call, and nothing is accumulated here between calls. A list spread over
                ' several reductions therefore produces one returned object per reduction, and the
                ' caller decides what happens to each.
                Case 67
                    result = CreateRule_List(.Tokens, config)

                Case 68
                    result = CreateRule_List2(.Tokens, config)

                Case 69
                    result = CreateRule_List3(.Tokens, config)

                Case 70
                    result = CreateRule_Literallist_Comma(.Tokens, config)

                Case 71
                    result = CreateRule_Literallist(.Tokens, config)

                ' Indexes 72 to 79 go to Propertyname (72 and 73), Reservedword_To (74),
                ' Propertyassigment_Eq (75), Propertyvalue (76 and 77) and Assigment (78 and 79).
                ' Each handler is called by name, so renaming a handler without updating its Case
                ' fails at build time. Changing a Case number, by contrast, still builds and
                ' silently reroutes that index.
                Case 72
                    result = CreateRule_Propertyname_Identifier(.Tokens, config)

                Case 73
                    result = CreateRule_Propertyname(.Tokens, config)

                Case 74
                    result = CreateRule_Reservedword_To(.Tokens, config)

                Case 75
                    result = CreateRule_Propertyassigment_Eq(.Tokens, config)

                Case 76
                    result = CreateRule_Propertyvalue(.Tokens, config)

                Case 77
                    result = CreateRule_Propertyvalue2(.Tokens, config)

                Case 78
                    result = CreateRule_Assigment(.Tokens, config)

                Case 79
                    result = CreateRule_Assigment2(.Tokens, config)

                ' Indexes 80 to 87: Assigmentlist (80 and 81), Optionalassigmentlist (82 and 83),
                ' Dictionary_Dictionary_Lparen_Rparen (84), Variableassignmentlist (85 and 86) and
                ' Variableassignment_Eq (87). An index of 84 gives exactly one Dictionary handler
                ' result; if that handler returns Nothing, no other handler is tried.
                Case 80
                    result = CreateRule_Assigmentlist_Comma(.Tokens, config)

                Case 81
                    result = CreateRule_Assigmentlist(.Tokens, config)

                Case 82
                    result = CreateRule_Optionalassigmentlist(.Tokens, config)

                Case 83
                    result = CreateRule_Optionalassigmentlist2(.Tokens, config)

                Case 84
                    result = CreateRule_Dictionary_Dictionary_Lparen_Rparen(.Tokens, config)

                Case 85
                    result = CreateRule_Variableassignmentlist_Comma(.Tokens, config)

                Case 86
                    result = CreateRule_Variableassignmentlist(.Tokens, config)

                Case 87
                    result = CreateRule_Variableassignment_Eq(.Tokens, config)

                ' Indexes 88 to 93 go to Expressionorrows (88 and 89), Filelocation_Uri (90),
                ' Filelocation_File (91) and Filelocationorstring (92 and 93). Apart from the
                ' tokens, config is the only thing these handlers receive from here, so any
                ' setting they depend on has to travel inside config.
                Case 88
                    result = CreateRule_Expressionorrows(.Tokens, config)

                Case 89
                    result = CreateRule_Expressionorrows2(.Tokens, config)

                Case 90
                    result = CreateRule_Filelocation_Uri(.Tokens, config)

                Case 91
                    result = CreateRule_Filelocation_File(.Tokens, config)

                Case 92
                    result = CreateRule_Filelocationorstring(.Tokens, config)

                Case 93
                    result = CreateRule_Filelocationorstring2(.Tokens, config)

                ' Index 94 runs CreateRule_Typename_Identifier. Indexes 95 to 99 are five Type
                ' handlers: 96 is named for one Integerliteral inside Lparen_Rparen, and 97 for
                ' two joined by Comma. Indexes 100 and 101 are the Optionalarray pair. A reduction
                ' with index 97 calls
                ' CreateRule_Type_Lparen_Integerliteral_Comma_Integerliteral_Rparen with that
                ' reduction's tokens.
                Case 94
                    result = CreateRule_Typename_Identifier(.Tokens, config)

                Case 95
                    result = CreateRule_Type(.Tokens, config)

                Case 96
                    result = CreateRule_Type_Lparen_Integerliteral_Rparen(.Tokens, config)

                Case 97
                    result = CreateRule_Type_Lparen_Integerliteral_Comma_Integerliteral_Rparen(.Tokens, config)

                Case 98
                    result = CreateRule_Type_Lparenmaxrparen(.Tokens, config)

                Case 99
                    result = CreateRule_Type2(.Tokens, config)

                Case 100
                    result = CreateRule_Optionalarray_Array(.Tokens, config)

                Case 101
                    result = CreateRule_Optionalarray(.Tokens, config)

                ' Index 102 is CreateRule_Taggedsqlstm, 103 to 112 are CreateRule_Sqlstm through
                ' CreateRule_Sqlstm10, and 113 is CreateRule_Sqlstm_Semi. Since CreateRule_Sqlstm
                ' sits at 103 and CreateRule_Sqlstm2 at 104, Sqlstm N sits at 102 + N; for
                ' example, Sqlstm10 is at 112.
                Case 102
                    result = CreateRule_Taggedsqlstm(.Tokens, config)

                Case 103
                    result = CreateRule_Sqlstm(.Tokens, config)

                Case 104
                    result = CreateRule_Sqlstm2(.Tokens, config)

                Case 105
                    result = CreateRule_Sqlstm3(.Tokens, config)

                Case 106
                    result = CreateRule_Sqlstm4(.Tokens, config)

                Case 107
                    result = CreateRule_Sqlstm5(.Tokens, config)

                Case 108
                    result = CreateRule_Sqlstm6(.Tokens, config)

                Case 109
                    result = CreateRule_Sqlstm7(.Tokens, config)

                Case 110
                    result = CreateRule_Sqlstm8(.Tokens, config)

                Case 111
                    result = CreateRule_Sqlstm9(.Tokens, config)

                Case 112
                    result = CreateRule_Sqlstm10(.Tokens, config)

                Case 113
                    result = CreateRule_Sqlstm_Semi(.Tokens, config)

                ' Indexes 114 to 118 are CreateRule_Actionstm through CreateRule_Actionstm5, so
                ' Actionstm N for N from 2 to 5 sits at 113 + N. Index 119 is
                ' CreateRule_Declareobject_Exclam, the only handler at that index.
                Case 114
                    result = CreateRule_Actionstm(.Tokens, config)

                Case 115
                    result = CreateRule_Actionstm2(.Tokens, config)

                Case 116
                    result = CreateRule_Actionstm3(.Tokens, config)

                Case 117
                    result = CreateRule_Actionstm4(.Tokens, config)

                Case 118
                    result = CreateRule_Actionstm5(.Tokens, config)

                Case 119
                    result = CreateRule_Declareobject_Exclam(.Tokens, config)

                ' Indexes 120 to 122 are CreateRule_Query, CreateRule_Query2 and
                ' CreateRule_Query3, and 123 is CreateRule_Selectdynamic_Selectdynamic. As
                ' everywhere in this table, the handler's value is stored in result and returned
                ' after End Select; nothing else runs in between.
                Case 120
                    result = CreateRule_Query(.Tokens, config)

                Case 121
                    result = CreateRule_Query2(.Tokens, config)

                Case 122
                    result = CreateRule_Query3(.Tokens, config)

                Case 123
                    result = CreateRule_Selectdynamic_Selectdynamic(.Tokens, config)

                ' Indexes 124 to 142 are nineteen consecutive Dml handlers. CreateRule_Dml is at
                ' 124 and Dml N is at 123 + N, so Dml10 is at 133 and Dml19 at 142. A new Dml
                ' alternative added at the end of the parser's list would take 143 and push the
                ' whole Development block up by one.
                Case 124
                    result = CreateRule_Dml(.Tokens, config)

                Case 125
                    result = CreateRule_Dml2(.Tokens, config)

                Case 126
                    result = CreateRule_Dml3(.Tokens, config)

                Case 127
                    result = CreateRule_Dml4(.Tokens, config)

                Case 128
                    result = CreateRule_Dml5(.Tokens, config)

                Case 129
                    result = CreateRule_Dml6(.Tokens, config)

                Case 130
                    result = CreateRule_Dml7(.Tokens, config)

                Case 131
                    result = CreateRule_Dml8(.Tokens, config)

                Case 132
                    result = CreateRule_Dml9(.Tokens, config)

                Case 133
                    result = CreateRule_Dml10(.Tokens, config)

                Case 134
                    result = CreateRule_Dml11(.Tokens, config)

                Case 135
                    result = CreateRule_Dml12(.Tokens, config)

                Case 136
                    result = CreateRule_Dml13(.Tokens, config)

                Case 137
                    result = CreateRule_Dml14(.Tokens, config)

                Case 138
                    result = CreateRule_Dml15(.Tokens, config)

                Case 139
                    result = CreateRule_Dml16(.Tokens, config)

                Case 140
                    result = CreateRule_Dml17(.Tokens, config)

                Case 141
                    result = CreateRule_Dml18(.Tokens, config)

                Case 142
                    result = CreateRule_Dml19(.Tokens, config)

                ' Indexes 143 to 153 are eleven Development handlers. CreateRule_Development is at
                ' 143 and Development N is at 142 + N, so Development11 is at 153.
                Case 143
                    result = CreateRule_Development(.Tokens, config)

                Case 144
                    result = CreateRule_Development2(.Tokens, config)

                Case 145
                    result = CreateRule_Development3(.Tokens, config)

                Case 146
                    result = CreateRule_Development4(.Tokens, config)

                Case 147
                    result = CreateRule_Development5(.Tokens, config)

                Case 148
                    result = CreateRule_Development6(.Tokens, config)

                Case 149
                    result = CreateRule_Development7(.Tokens, config)

                Case 150
                    result = CreateRule_Development8(.Tokens, config)

                Case 151
                    result = CreateRule_Development9(.Tokens, config)

                Case 152
                    result = CreateRule_Development10(.Tokens, config)

                Case 153
                    result = CreateRule_Development11(.Tokens, config)

                ' Index 154 is CreateRule_Declarationstm, and 155 to 167 are thirteen Ddl
                ' handlers. CreateRule_Ddl is at 155 and Ddl N is at 154 + N, so Ddl13 is at 167.
                Case 154
                    result = CreateRule_Declarationstm(.Tokens, config)

                Case 155
                    result = CreateRule_Ddl(.Tokens, config)

                Case 156
                    result = CreateRule_Ddl2(.Tokens, config)

                Case 157
                    result = CreateRule_Ddl3(.Tokens, config)

                Case 158
                    result = CreateRule_Ddl4(.Tokens, config)

                Case 159
                    result = CreateRule_Ddl5(.Tokens, config)

                Case 160
                    result = CreateRule_Ddl6(.Tokens, config)

                Case 161
                    result = CreateRule_Ddl7(.Tokens, config)

                Case 162
                    result = CreateRule_Ddl8(.Tokens, config)

                Case 163
                    result = CreateRule_Ddl9(.Tokens, config)

                Case 164
                    result = CreateRule_Ddl10(.Tokens, config)

                Case 165
                    result = CreateRule_Ddl11(.Tokens, config)

                Case 166
                    result = CreateRule_Ddl12(.Tokens, config)

                Case 167
                    result = CreateRule_Ddl13(.Tokens, config)

                ' Indexes 168 to 177 are ten Createstm handlers, with Createstm N at 167 + N.
                ' Indexes 178 to 180 are the three Dmlorddl handlers. For example, index 179 runs
                ' CreateRule_Dmlorddl2, not a Createstm handler.
                Case 168
                    result = CreateRule_Createstm(.Tokens, config)

                Case 169
                    result = CreateRule_Createstm2(.Tokens, config)

                Case 170
                    result = CreateRule_Createstm3(.Tokens, config)

                Case 171
                    result = CreateRule_Createstm4(.Tokens, config)

                Case 172
                    result = CreateRule_Createstm5(.Tokens, config)

                Case 173
                    result = CreateRule_Createstm6(.Tokens, config)

                Case 174
                    result = CreateRule_Createstm7(.Tokens, config)

                Case 175
                    result = CreateRule_Createstm8(.Tokens, config)

                Case 176
                    result = CreateRule_Createstm9(.Tokens, config)

                Case 177
                    result = CreateRule_Createstm10(.Tokens, config)

                Case 178
                    result = CreateRule_Dmlorddl(.Tokens, config)

                Case 179
                    result = CreateRule_Dmlorddl2(.Tokens, config)

                Case 180
                    result = CreateRule_Dmlorddl3(.Tokens, config)

                ' Index 181 is CreateRule_Freesqlstm_Sql, 182 is CreateRule_Beginstm_Begin_End and
                ' 183 is CreateRule_Begintrystm_Begin_Try_End. Then come three pairs:
                ' Optionalcatch (184 and 185), Try (186 and 187) and Catch (188 and 189). In each
                ' pair the handler with the extra suffix comes first and the bare name second, so
                ' the bare CreateRule_Try is 187, not 186.
                Case 181
                    result = CreateRule_Freesqlstm_Sql(.Tokens, config)

                Case 182
                    result = CreateRule_Beginstm_Begin_End(.Tokens, config)

                Case 183
                    result = CreateRule_Begintrystm_Begin_Try_End(.Tokens, config)

                Case 184
                    result = CreateRule_Optionalcatch_Begincatch_End(.Tokens, config)

                Case 185
                    result = CreateRule_Optionalcatch(.Tokens, config)

                Case 186
                    result = CreateRule_Try_Try(.Tokens, config)

                Case 187
                    result = CreateRule_Try(.Tokens, config)

                Case 188
                    result = CreateRule_Catch_Catch(.Tokens, config)

                Case 189
                    result = CreateRule_Catch(.Tokens, config)

                ' Indexes 190 and 191 are the two Starttransactionstm handlers, named for
                ' Start_Transaction and Begin_Transaction. 192 is the Commitstm handler, 193 the
                ' Rollbackstm handler and 194 to 195 the Transaction pair. 196 is Throwstm_Throw,
                ' 197 is Raisestm_Raiserror_Lparen_Rparen, and 198 to 199 are the Throwargument
                ' pair.
                Case 190
                    result = CreateRule_Starttransactionstm_Start_Transaction(.Tokens, config)

                Case 191
                    result = CreateRule_Starttransactionstm_Begin_Transaction(.Tokens, config)

                Case 192
                    result = CreateRule_Commitstm_Commit(.Tokens, config)

                Case 193
                    result = CreateRule_Rollbackstm_Rollback(.Tokens, config)

                Case 194
                    result = CreateRule_Transaction_Transaction(.Tokens, config)

                Case 195
                    result = CreateRule_Transaction(.Tokens, config)

                Case 196
                    result = CreateRule_Throwstm_Throw(.Tokens, config)

                Case 197
                    result = CreateRule_Raisestm_Raiserror_Lparen_Rparen(.Tokens, config)

                Case 198
                    result = CreateRule_Throwargument(.Tokens, config)

                Case 199
                    result = CreateRule_Throwargument2(.Tokens, config)

                ' Indexes 200 and 201 are the Unionstm pair, 202 is CreateRule_Union_Union_All and
                ' 203 is CreateRule_Union_Union. Indexes 204 to 209 are six Selectstm handlers.
                ' Index 206 is the bare CreateRule_Selectstm, sitting between
                ' Selectstm_Select_Semi at 205 and Selectstm_Select2 at 207.
                Case 200
                    result = CreateRule_Unionstm(.Tokens, config)

                Case 201
                    result = CreateRule_Unionstm2(.Tokens, config)

                Case 202
                    result = CreateRule_Union_Union_All(.Tokens, config)

                Case 203
                    result = CreateRule_Union_Union(.Tokens, config)

                Case 204
                    result = CreateRule_Selectstm_Select(.Tokens, config)

                Case 205
                    result = CreateRule_Selectstm_Select_Semi(.Tokens, config)

                Case 206
                    result = CreateRule_Selectstm(.Tokens, config)

                Case 207
                    result = CreateRule_Selectstm_Select2(.Tokens, config)

                Case 208
                    result = CreateRule_Selectstm_Select_Where(.Tokens, config)

                Case 209
                    result = CreateRule_Selectstm_Select3(.Tokens, config)

                ' Indexes 210 to 213 are four Fromclause handlers, named From_Database,
                ' From_Schema, From and From2. Indexes 214 to 216 are three Optionaldatabasename
                ' handlers. Index 212 therefore reaches CreateRule_Fromclause_From.
                Case 210
                    result = CreateRule_Fromclause_From_Database(.Tokens, config)

                Case 211
                    result = CreateRule_Fromclause_From_Schema(.Tokens, config)

                Case 212
                    result = CreateRule_Fromclause_From(.Tokens, config)

                Case 213
                    result = CreateRule_Fromclause_From2(.Tokens, config)

                Case 214
                    result = CreateRule_Optionaldatabasename(.Tokens, config)

                Case 215
                    result = CreateRule_Optionaldatabasename2(.Tokens, config)

                Case 216
                    result = CreateRule_Optionaldatabasename3(.Tokens, config)

                ' Indexes 217 to 221 are CreateRule_Customselect through CreateRule_Customselect5,
                ' so Customselect N is at 215 + N. Index 222 is CreateRule_Columns, and 223 and
                ' 224 are the Tag pair, with Tag_Ltlt_Gtgt first.
                Case 217
                    result = CreateRule_Customselect(.Tokens, config)

                Case 218
                    result = CreateRule_Customselect2(.Tokens, config)

                Case 219
                    result = CreateRule_Customselect3(.Tokens, config)

                Case 220
                    result = CreateRule_Customselect4(.Tokens, config)

                Case 221
                    result = CreateRule_Customselect5(.Tokens, config)

                Case 222
                    result = CreateRule_Columns(.Tokens, config)

                Case 223
                    result = CreateRule_Tag_Ltlt_Gtgt(.Tokens, config)

                Case 224
                    result = CreateRule_Tag(.Tokens, config)

                ' Indexes 225 to 241 are seventeen column handlers: Columnnamelist (225 and 226),
                ' Columnname_Identifier (227), Columnlist (228 and 229) and Columnalias (230 and
                ' 231). Then come five Column handlers (232 to 236), Simplecolumn (237),
                ' Simplecolumnproperties (238), Simplecolumnlist (239 and 240) and
                ' Columnproperties (241). Index 235 reaches CreateRule_Column_Eq and 236 reaches
                ' CreateRule_Column2.
                Case 225
                    result = CreateRule_Columnnamelist_Comma(.Tokens, config)

                Case 226
                    result = CreateRule_Columnnamelist(.Tokens, config)

                Case 227
                    result = CreateRule_Columnname_Identifier(.Tokens, config)

                Case 228
                    result = CreateRule_Columnlist_Comma(.Tokens, config)

                Case 229
                    result = CreateRule_Columnlist(.Tokens, config)

                Case 230
                    result = CreateRule_Columnalias(.Tokens, config)

                Case 231
                    result = CreateRule_Columnalias2(.Tokens, config)

                Case 232
                    result = CreateRule_Column(.Tokens, config)

                Case 233
                    result = CreateRule_Column_Calculate(.Tokens, config)

                Case 234
                    result = CreateRule_Column_Computed(.Tokens, config)

                Case 235
                    result = CreateRule_Column_Eq(.Tokens, config)

                Case 236
                    result = CreateRule_Column2(.Tokens, config)

                Case 237
                    result = CreateRule_Simplecolumn(.Tokens, config)

                Case 238
                    result = CreateRule_Simplecolumnproperties(.Tokens, config)

                Case 239
                    result = CreateRule_Simplecolumnlist_Comma(.Tokens, config)

                Case 240
                    result = CreateRule_Simplecolumnlist(.Tokens, config)

                Case 241
                    result = CreateRule_Columnproperties(.Tokens, config)

                ' Indexes 242 to 255: Bundle (242 and 243) and five Bundletype handlers (244 to
                ' 248), with 246 named Function_Identifier. Then Nomerge (249 and 250),
                ' Defaultcombinevalue (251 and 252), Columnassigmentlist (253 and 254) and
                ' Columnassigment_Eq (255). The bare CreateRule_Bundletype is the last of its
                ' five, at 248.
                Case 242
                    result = CreateRule_Bundle_Bundle(.Tokens, config)

                Case 243
                    result = CreateRule_Bundle(.Tokens, config)

                Case 244
                    result = CreateRule_Bundletype_None(.Tokens, config)

                Case 245
                    result = CreateRule_Bundletype_Remove(.Tokens, config)

                Case 246
                    result = CreateRule_Bundletype_Function_Identifier(.Tokens, config)

                Case 247
                    result = CreateRule_Bundletype_Calculate(.Tokens, config)

                Case 248
                    result = CreateRule_Bundletype(.Tokens, config)

                Case 249
                    result = CreateRule_Nomerge_Nominusmerge(.Tokens, config)

                Case 250
                    result = CreateRule_Nomerge(.Tokens, config)

                Case 251
                    result = CreateRule_Defaultcombinevalue_Defaultminusvalue(.Tokens, config)

                Case 252
                    result = CreateRule_Defaultcombinevalue(.Tokens, config)

                Case 253
                    result = CreateRule_Columnassigmentlist_Comma(.Tokens, config)

                Case 254
                    result = CreateRule_Columnassigmentlist(.Tokens, config)

                Case 255
                    result = CreateRule_Columnassigment_Eq(.Tokens, config)

                ' Indexes 256 to 274: Restriction (256 to 258), Top (259 and 260), and five
                ' Topargument handlers (261 to 265). Then Rown, Skipn and Topn at 266 to 268,
                ' Duplicates at 269, Only (270 and 271), Percent (272 and 273) and Topover at 274.
                ' Topargument N sits at 259 + N, so Topargument5 is 264 + 1 = 265.
                Case 256
                    result = CreateRule_Restriction_All(.Tokens, config)

                Case 257
                    result = CreateRule_Restriction_Distinct(.Tokens, config)

                Case 258
                    result = CreateRule_Restriction(.Tokens, config)

                Case 259
                    result = CreateRule_Top(.Tokens, config)

                Case 260
                    result = CreateRule_Top2(.Tokens, config)

                Case 261
                    result = CreateRule_Topargument(.Tokens, config)

                Case 262
                    result = CreateRule_Topargument2(.Tokens, config)

                Case 263
                    result = CreateRule_Topargument3(.Tokens, config)

                Case 264
                    result = CreateRule_Topargument4(.Tokens, config)

                Case 265
                    result = CreateRule_Topargument5(.Tokens, config)

                Case 266
                    result = CreateRule_Rown_Row_Integerliteral(.Tokens, config)

                Case 267
                    result = CreateRule_Skipn_Skip_Integerliteral(.Tokens, config)

                Case 268
                    result = CreateRule_Topn_Top_Integerliteral(.Tokens, config)

                Case 269
                    result = CreateRule_Duplicates_Duplicates(.Tokens, config)

                Case 270
                    result = CreateRule_Only_Only(.Tokens, config)

                Case 271
                    result = CreateRule_Only(.Tokens, config)

                Case 272
                    result = CreateRule_Percent_Percent(.Tokens, config)

                Case 273
                    result = CreateRule_Percent(.Tokens, config)

                Case 274
                    result = CreateRule_Topover(.Tokens, config)

                ' Index 275 is the Comparestm handler and 276 the Combinestm handler. Then come
                ' Combineby (277 and 278), Calculatecombine (279 and 280) and Combineoptions (281
                ' and 282). Indexes 283 to 286 are four Combineoptionjointype handlers named
                ' Left_Join, Full_Join, Inner_Join and Union_All, in that order.
                Case 275
                    result = CreateRule_Comparestm_Compare(.Tokens, config)

                Case 276
                    result = CreateRule_Combinestm_Combine(.Tokens, config)

                Case 277
                    result = CreateRule_Combineby_By(.Tokens, config)

                Case 278
                    result = CreateRule_Combineby(.Tokens, config)

                Case 279
                    result = CreateRule_Calculatecombine_Calculate(.Tokens, config)

                Case 280
                    result = CreateRule_Calculatecombine(.Tokens, config)

                Case 281
                    result = CreateRule_Combineoptions_With(.Tokens, config)

                Case 282
                    result = CreateRule_Combineoptions(.Tokens, config)

                Case 283
                    result = CreateRule_Combineoptionjointype_Left_Join(.Tokens, config)

                Case 284
                    result = CreateRule_Combineoptionjointype_Full_Join(.Tokens, config)

                Case 285
                    result = CreateRule_Combineoptionjointype_Inner_Join(.Tokens, config)

                Case 286
                    result = CreateRule_Combineoptionjointype_Union_All(.Tokens, config)

                ' Indexes 287 to 299: three Rows handlers, Celllist (290 and 291),
                ' Row_Lparen_Rparen (292), Rowlist (293 and 294), Optionalcomma (295 and 296) and
                ' three Cell handlers (297 to 299). CreateRule_Rows_Rows_Lparen_Rparen at 287 and
                ' CreateRule_Row_Lparen_Rparen at 292 are different handlers even though their
                ' names differ only by a few letters.
                Case 287
                    result = CreateRule_Rows_Rows_Lparen_Rparen(.Tokens, config)

                Case 288
                    result = CreateRule_Rows_Column(.Tokens, config)

                Case 289
                    result = CreateRule_Rows_Row(.Tokens, config)

                Case 290
                    result = CreateRule_Celllist_Comma(.Tokens, config)

                Case 291
                    result = CreateRule_Celllist(.Tokens, config)

                Case 292
                    result = CreateRule_Row_Lparen_Rparen(.Tokens, config)

                Case 293
                    result = CreateRule_Rowlist(.Tokens, config)

                Case 294
                    result = CreateRule_Rowlist2(.Tokens, config)

                Case 295
                    result = CreateRule_Optionalcomma_Comma(.Tokens, config)

                Case 296
                    result = CreateRule_Optionalcomma(.Tokens, config)

                Case 297
                    result = CreateRule_Cell(.Tokens, config)

                Case 298
                    result = CreateRule_Cell_Eq(.Tokens, config)

                Case 299
                    result = CreateRule_Cell2(.Tokens, config)

                ' Indexes 300 to 315: Selectintegers (300), Selectfile (301), Withcolumnnames (302
                ' and 303), Separator (304 and 305), Selectinformation (306) and four
                ' Informationtype handlers (307 to 310). Then File (311), Fileid_File (312),
                ' Selectdifferences (313) and Differencesoptions (314 and 315). Index 310 reaches
                ' CreateRule_Informationtype_Statements, the last of the four.
                Case 300
                    result = CreateRule_Selectintegers_Integers_Between_And(.Tokens, config)

                Case 301
                    result = CreateRule_Selectfile_File(.Tokens, config)

                Case 302
                    result = CreateRule_Withcolumnnames_With_Column_Names(.Tokens, config)

                Case 303
                    result = CreateRule_Withcolumnnames(.Tokens, config)

                Case 304
                    result = CreateRule_Separator_Separator(.Tokens, config)

                Case 305
                    result = CreateRule_Separator(.Tokens, config)

                Case 306
                    result = CreateRule_Selectinformation_Information_In(.Tokens, config)

                Case 307
                    result = CreateRule_Informationtype_Tables(.Tokens, config)

                Case 308
                    result = CreateRule_Informationtype_Columns(.Tokens, config)

                Case 309
                    result = CreateRule_Informationtype_Routines(.Tokens, config)

                Case 310
                    result = CreateRule_Informationtype_Statements(.Tokens, config)

                Case 311
                    result = CreateRule_File(.Tokens, config)

                Case 312
                    result = CreateRule_Fileid_File(.Tokens, config)

                Case 313
                    result = CreateRule_Selectdifferences_Differences_Lparen_Rparen(.Tokens, config)

                Case 314
                    result = CreateRule_Differencesoptions_With_All(.Tokens, config)

                Case 315
                    result = CreateRule_Differencesoptions(.Tokens, config)

                ' Indexes 316 to 327 are six pairs and two singles: Withstm, Withlist and Withitem
                ' pairs (316 to 321), Databasename_Identifier (322), Tablename_Identifier (323),
                ' then Materialize and Materializeinto pairs (324 to 327). Both Withitem handlers
                ' are named Lparen_Rparen; only their index tells them apart, 320 for the first
                ' and 321 for the one suffixed 2.
                Case 316
                    result = CreateRule_Withstm_With(.Tokens, config)

                Case 317
                    result = CreateRule_Withstm(.Tokens, config)

                Case 318
                    result = CreateRule_Withlist(.Tokens, config)

                Case 319
                    result = CreateRule_Withlist2(.Tokens, config)

                Case 320
                    result = CreateRule_Withitem_Lparen_Rparen(.Tokens, config)

                Case 321
                    result = CreateRule_Withitem_Lparen_Rparen2(.Tokens, config)

                Case 322
                    result = CreateRule_Databasename_Identifier(.Tokens, config)

                Case 323
                    result = CreateRule_Tablename_Identifier(.Tokens, config)

                Case 324
                    result = CreateRule_Materialize_Materialize(.Tokens, config)

                Case 325
                    result = CreateRule_Materialize(.Tokens, config)

                Case 326
                    result = CreateRule_Materializeinto_Into(.Tokens, config)

                Case 327
                    result = CreateRule_Materializeinto(.Tokens, config)

                ' Indexes 328 to 347 are table handlers: Tablealias, Tablealiasname,
                ' Optionaltablealiasname, Tablenamelist, Fromtablelist, Tablenameasalias,
                ' Emptyableexpressionlist, Expressionlistoptional and Fromtable. After them come
                ' five Resultset handlers at 343 to 347. Index 346 reaches
                ' CreateRule_Resultset_Openrowset_Lparen_Rparen and index 347 reaches
                ' CreateRule_Resultset_Union_Lparen_Rparen.
                Case 328
                    result = CreateRule_Tablealias(.Tokens, config)

                Case 329
                    result = CreateRule_Tablealias2(.Tokens, config)

                Case 330
                    result = CreateRule_Tablealiasname_Identifier(.Tokens, config)

                Case 331
                    result = CreateRule_Optionaltablealiasname(.Tokens, config)

                Case 332
                    result = CreateRule_Optionaltablealiasname2(.Tokens, config)

                Case 333
                    result = CreateRule_Tablenamelist_Comma(.Tokens, config)

                Case 334
                    result = CreateRule_Tablenamelist(.Tokens, config)

                Case 335
                    result = CreateRule_Fromtablelist_Comma(.Tokens, config)

                Case 336
                    result = CreateRule_Fromtablelist(.Tokens, config)

                Case 337
                    result = CreateRule_Tablenameasalias(.Tokens, config)

                Case 338
                    result = CreateRule_Emptyableexpressionlist(.Tokens, config)

                Case 339
                    result = CreateRule_Emptyableexpressionlist2(.Tokens, config)

                Case 340
                    result = CreateRule_Expressionlistoptional_Lparen_Rparen(.Tokens, config)

                Case 341
                    result = CreateRule_Expressionlistoptional(.Tokens, config)

                Case 342
                    result = CreateRule_Fromtable(.Tokens, config)

                Case 343
                    result = CreateRule_Resultset(.Tokens, config)

                Case 344
                    result = CreateRule_Resultset_Lparen_Rparen(.Tokens, config)

                Case 345
                    result = CreateRule_Resultset2(.Tokens, config)

                Case 346
                    result = CreateRule_Resultset_Openrowset_Lparen_Rparen(.Tokens, config)

                Case 347
                    result = CreateRule_Resultset_Union_Lparen_Rparen(.Tokens, config)

                ' Indexes 348 to 356: three Subquery handlers, then the Tablefilter, Tablecolumns
                ' and Optionaladd pairs. In each pair the handler with the extra name part comes
                ' first, so the bare CreateRule_Tablefilter is at 352 and the bare
                ' CreateRule_Optionaladd at 356.
                Case 348
                    result = CreateRule_Subquery(.Tokens, config)

                Case 349
                    result = CreateRule_Subquery2(.Tokens, config)

                Case 350
                    result = CreateRule_Subquery3(.Tokens, config)

                Case 351
                    result = CreateRule_Tablefilter_Filter_Lparen_Rparen(.Tokens, config)

                Case 352
                    result = CreateRule_Tablefilter(.Tokens, config)

                Case 353
                    result = CreateRule_Tablecolumns_Columns_Lparen_Rparen(.Tokens, config)

                Case 354
                    result = CreateRule_Tablecolumns(.Tokens, config)

                Case 355
                    result = CreateRule_Optionaladd_Add(.Tokens, config)

                Case 356
                    result = CreateRule_Optionaladd(.Tokens, config)

                ' Indexes 357 to 377 cover joins: Joinlist and Optionaljoinlist pairs, five Join
                ' handlers (361 to 365), and the Crossfromtable, On, Optionalon, Usingdefinition,
                ' Usingoption and Option pairs. Index 365 reaches the handler with the longest
                ' name in this block, CreateRule_Join_Unpivot_Lparen_For_In_Lparen_Rparen_Rparen;
                ' it still receives only the reduction's Tokens and config, like every other
                ' handler.
                Case 357
                    result = CreateRule_Joinlist(.Tokens, config)

                Case 358
                    result = CreateRule_Joinlist2(.Tokens, config)

                Case 359
                    result = CreateRule_Optionaljoinlist(.Tokens, config)

                Case 360
                    result = CreateRule_Optionaljoinlist2(.Tokens, config)

                Case 361
                    result = CreateRule_Join_Join(.Tokens, config)

                Case 362
                    result = CreateRule_Join_Cross_Join(.Tokens, config)

                Case 363
                    result = CreateRule_Join_Cross_Apply(.Tokens, config)

                Case 364
                    result = CreateRule_Join_Outer_Apply(.Tokens, config)

                Case 365
                    result = CreateRule_Join_Unpivot_Lparen_For_In_Lparen_Rparen_Rparen(.Tokens, config)

                Case 366
                    result = CreateRule_Crossfromtable(.Tokens, config)

                Case 367
                    result = CreateRule_Crossfromtable_Where_Lparen_Rparen(.Tokens, config)

                Case 368
                    result = CreateRule_On_On(.Tokens, config)

                Case 369
                    result = CreateRule_On_Using(.Tokens, config)

                Case 370
                    result = CreateRule_Optionalon(.Tokens, config)

                Case 371
                    result = CreateRule_Optionalon2(.Tokens, config)

                Case 372
                    result = CreateRule_Usingdefinition(.Tokens, config)

                Case 373
                    result = CreateRule_Usingdefinition_Lparen_Rparen(.Tokens, config)

                Case 374
                    result = CreateRule_Usingoption_Option_Lparen_Rparen(.Tokens, config)

                Case 375
                    result = CreateRule_Usingoption(.Tokens, config)

                Case 376
                    result = CreateRule_Option_Between(.Tokens, config)

                Case 377
                    result = CreateRule_Option(.Tokens, config)

                ' Indexes 378 to 388: Columnandaliaslist pair, Columnandalias (380), then the
                ' Optionalcolumnname, Checksnowflake, Checksnowflakelimit and Whenpredicate pairs.
                ' Index 385 runs CreateRule_Checksnowflakelimit_Limit_Integerliteral and 386 runs
                ' the bare CreateRule_Checksnowflakelimit.
                Case 378
                    result = CreateRule_Columnandaliaslist_Comma(.Tokens, config)

                Case 379
                    result = CreateRule_Columnandaliaslist(.Tokens, config)

                Case 380
                    result = CreateRule_Columnandalias(.Tokens, config)

                Case 381
                    result = CreateRule_Optionalcolumnname(.Tokens, config)

                Case 382
                    result = CreateRule_Optionalcolumnname2(.Tokens, config)

                Case 383
                    result = CreateRule_Checksnowflake_Check_Snowflake(.Tokens, config)

                Case 384
                    result = CreateRule_Checksnowflake(.Tokens, config)

                Case 385
                    result = CreateRule_Checksnowflakelimit_Limit_Integerliteral(.Tokens, config)

                Case 386
                    result = CreateRule_Checksnowflakelimit(.Tokens, config)

                Case 387
                    result = CreateRule_Whenpredicate_When(.Tokens, config)

                Case 388
                    result = CreateRule_Whenpredicate(.Tokens, config)

                ' Indexes 389 to 394 are six Jointype handlers suffixed Inner, Left, Right, Full,
                ' Anti and Semi. They are followed by the Remote and Outer pairs (395 to 398) and
                ' four Joinsubtype handlers (399 to 402). Index 392, for example, returns the
                ' result of CreateRule_Jointype_Full.
                Case 389
                    result = CreateRule_Jointype_Inner(.Tokens, config)

                Case 390
                    result = CreateRule_Jointype_Left(.Tokens, config)

                Case 391
                    result = CreateRule_Jointype_Right(.Tokens, config)

                Case 392
                    result = CreateRule_Jointype_Full(.Tokens, config)

                Case 393
                    result = CreateRule_Jointype_Anti(.Tokens, config)

                Case 394
                    result = CreateRule_Jointype_Semi(.Tokens, config)

                Case 395
                    result = CreateRule_Remote_Remote(.Tokens, config)

                Case 396
                    result = CreateRule_Remote(.Tokens, config)

                Case 397
                    result = CreateRule_Outer_Outer(.Tokens, config)

                Case 398
                    result = CreateRule_Outer(.Tokens, config)

                Case 399
                    result = CreateRule_Joinsubtype_Multi(.Tokens, config)

                Case 400
                    result = CreateRule_Joinsubtype_Lookup(.Tokens, config)

                Case 401
                    result = CreateRule_Joinsubtype_Filter(.Tokens, config)

                Case 402
                    result = CreateRule_Joinsubtype(.Tokens, config)

                ' Indexes 403 to 421 cover Whereclause (403 and 404), three Groupclause handlers
                ' (405 to 407), Orderby_Order_By (408), Optionalorderby (409 and 410), Orderlist
                ' (411 and 412) and Orderitem (413 and 414). Then come three Sorttype handlers
                ' (415 to 417), Havingclause (418 and 419) and Qualifyclause (420 and 421). Index
                ' 414 runs CreateRule_Orderitem_All, which is separate from
                ' CreateRule_Groupclause_Group_By_All at 406.
                Case 403
                    result = CreateRule_Whereclause_Where(.Tokens, config)

                Case 404
                    result = CreateRule_Whereclause(.Tokens, config)

                Case 405
                    result = CreateRule_Groupclause_Group_By(.Tokens, config)

                Case 406
                    result = CreateRule_Groupclause_Group_By_All(.Tokens, config)

                Case 407
                    result = CreateRule_Groupclause(.Tokens, config)

                Case 408
                    result = CreateRule_Orderby_Order_By(.Tokens, config)

                Case 409
                    result = CreateRule_Optionalorderby(.Tokens, config)

                Case 410
                    result = CreateRule_Optionalorderby2(.Tokens, config)

                Case 411
                    result = CreateRule_Orderlist_Comma(.Tokens, config)

                Case 412
                    result = CreateRule_Orderlist(.Tokens, config)

                Case 413
                    result = CreateRule_Orderitem(.Tokens, config)

                Case 414
                    result = CreateRule_Orderitem_All(.Tokens, config)

                Case 415
                    result = CreateRule_Sorttype_Asc(.Tokens, config)

                Case 416
                    result = CreateRule_Sorttype_Desc(.Tokens, config)

                Case 417
                    result = CreateRule_Sorttype(.Tokens, config)

                Case 418
                    result = CreateRule_Havingclause_Having(.Tokens, config)

                Case 419
                    result = CreateRule_Havingclause(.Tokens, config)

                Case 420
                    result = CreateRule_Qualifyclause_Qualify(.Tokens, config)

                Case 421
                    result = CreateRule_Qualifyclause(.Tokens, config)

                ' Indexes 422 to 424 are three Expressionorpredicate handlers and 425 is
                ' Predicatelistadvanced. Indexes 426 to 451 are twenty-six Predicateadvanced
                ' handlers, ending with the bare CreateRule_Predicateadvanced at 451. This block
                ' has an Is_In_Lparen_Rparen handler at 449 that the later Predicate block lacks,
                ' so a suffix shared by both blocks is not always the same distance apart.
                Case 422
                    result = CreateRule_Expressionorpredicate_And(.Tokens, config)

                Case 423
                    result = CreateRule_Expressionorpredicate_Or(.Tokens, config)

                Case 424
                    result = CreateRule_Expressionorpredicate(.Tokens, config)

                Case 425
                    result = CreateRule_Predicatelistadvanced(.Tokens, config)

                Case 426
                    result = CreateRule_Predicateadvanced_Eq(.Tokens, config)

                Case 427
                    result = CreateRule_Predicateadvanced_Lt(.Tokens, config)

                Case 428
                    result = CreateRule_Predicateadvanced_Lteq(.Tokens, config)

                Case 429
                    result = CreateRule_Predicateadvanced_Gt(.Tokens, config)

                Case 430
                    result = CreateRule_Predicateadvanced_Gteq(.Tokens, config)

                Case 431
                    result = CreateRule_Predicateadvanced_Ltgt(.Tokens, config)

                Case 432
                    ' Ltgt at 431 and Exclameq at 432 are separate handlers, so each can return
                    ' something different; this switch does not treat them as one.
                    result = CreateRule_Predicateadvanced_Exclameq(.Tokens, config)

                Case 433
                    result = CreateRule_Predicateadvanced_Ends_With(.Tokens, config)

                Case 434
                    result = CreateRule_Predicateadvanced_Starts_With(.Tokens, config)

                Case 435
                    result = CreateRule_Predicateadvanced_Contains(.Tokens, config)

                Case 436
                    result = CreateRule_Predicateadvanced_Ends_With_Lparen_Rparen(.Tokens, config)

                Case 437
                    result = CreateRule_Predicateadvanced_Starts_With_Lparen_Rparen(.Tokens, config)

                Case 438
                    result = CreateRule_Predicateadvanced_Contains_Lparen_Rparen(.Tokens, config)

                Case 439
                    result = CreateRule_Predicateadvanced_Like(.Tokens, config)

                Case 440
                    result = CreateRule_Predicateadvanced_Between_And(.Tokens, config)

                Case 441
                    result = CreateRule_Predicateadvanced_Is_Null(.Tokens, config)

                Case 442
                    result = CreateRule_Predicateadvanced_Is_Undefined(.Tokens, config)

                Case 443
                    result = CreateRule_Predicateadvanced_Is_Select_all(.Tokens, config)

                Case 444
                    ' Indexes 444 to 446 are three In handlers: In_Lparen_Rparen, In, and
                    ' In_Lparen_Rparen2. The first and third share a name apart from the trailing
                    ' 2, so a change meant for one has to be made in the right handler; the index
                    ' alone decides which runs.
                    result = CreateRule_Predicateadvanced_In_Lparen_Rparen(.Tokens, config)

                Case 445
                    result = CreateRule_Predicateadvanced_In(.Tokens, config)

                Case 446
                    result = CreateRule_Predicateadvanced_In_Lparen_Rparen2(.Tokens, config)

                Case 447
                    result = CreateRule_Predicateadvanced_That_Lparen_Rparen(.Tokens, config)

                Case 448
                    result = CreateRule_Predicateadvanced_Exists_Lparen_Rparen(.Tokens, config)

                Case 449
                    result = CreateRule_Predicateadvanced_Is_In_Lparen_Rparen(.Tokens, config)

                Case 450
                    result = CreateRule_Predicateadvanced_Is_Distinct_From(.Tokens, config)

                Case 451
                    result = CreateRule_Predicateadvanced(.Tokens, config)

                ' Indexes 452 to 455 are four Optionaladditionallimitadvanced handlers suffixed
                ' Lt, Lteq, Eq and none. Then come Exclusiveoptional (456 and 457),
                ' Exclusive_Exclusive and Exclusive_Excl (458 and 459), and three Inclusive
                ' handlers (460 to 462). Index 459 runs CreateRule_Exclusive_Excl, not the
                ' Exclusive_Exclusive handler at 458.
                Case 452
                    result = CreateRule_Optionaladditionallimitadvanced_Lt(.Tokens, config)

                Case 453
                    result = CreateRule_Optionaladditionallimitadvanced_Lteq(.Tokens, config)

                Case 454
                    result = CreateRule_Optionaladditionallimitadvanced_Eq(.Tokens, config)

                Case 455
                    result = CreateRule_Optionaladditionallimitadvanced(.Tokens, config)

                Case 456
                    result = CreateRule_Exclusiveoptional(.Tokens, config)

                Case 457
                    result = CreateRule_Exclusiveoptional2(.Tokens, config)

                Case 458
                    result = CreateRule_Exclusive_Exclusive(.Tokens, config)

                Case 459
                    result = CreateRule_Exclusive_Excl(.Tokens, config)

                Case 460
                    result = CreateRule_Inclusive_Inclusive(.Tokens, config)

                Case 461
                    result = CreateRule_Inclusive_Incl(.Tokens, config)

                Case 462
                    result = CreateRule_Inclusive(.Tokens, config)

                ' Indexes 463 to 466 are four Expressionadvanced handlers suffixed Plus, Minus,
                ' none and Times. Indexes 467 to 470 are four Multexpressionadvanced handlers and
                ' 471 to 474 four Unaryexpadvanced handlers. The Times handler appears twice under
                ' different names: CreateRule_Expressionadvanced_Times at 466 and
                ' CreateRule_Multexpressionadvanced_Times at 467. Each is reached only by its own
                ' index.
                Case 463
                    result = CreateRule_Expressionadvanced_Plus(.Tokens, config)

                Case 464
                    result = CreateRule_Expressionadvanced_Minus(.Tokens, config)

                Case 465
                    result = CreateRule_Expressionadvanced(.Tokens, config)

                Case 466
                    result = CreateRule_Expressionadvanced_Times(.Tokens, config)

                Case 467
                    result = CreateRule_Multexpressionadvanced_Times(.Tokens, config)

                Case 468
                    result = CreateRule_Multexpressionadvanced_Div(.Tokens, config)

                Case 469
                    result = CreateRule_Multexpressionadvanced_Percent(.Tokens, config)

                Case 470
                    result = CreateRule_Multexpressionadvanced(.Tokens, config)

                Case 471
                    result = CreateRule_Unaryexpadvanced_Minus(.Tokens, config)

                Case 472
                    result = CreateRule_Unaryexpadvanced_Plus(.Tokens, config)

                Case 473
                    result = CreateRule_Unaryexpadvanced_Tilde(.Tokens, config)

                Case 474
                    result = CreateRule_Unaryexpadvanced(.Tokens, config)

                ' Indexes 475 to 477 are three Predicateconcat handlers and 478 to 479 the Not
                ' pair. Indexes 480 to 504 are twenty-five Predicate handlers. Predicate_Eq is at
                ' 480, 54 above Predicateadvanced_Eq at 426. Predicate_Is_Distinct_From, however,
                ' is at 503, only 53 above its counterpart at 450, because this block has no Is_In
                ' handler. So one block's numbers cannot be derived from the other's.
                Case 475
                    result = CreateRule_Predicateconcat_And(.Tokens, config)

                Case 476
                    result = CreateRule_Predicateconcat_Or(.Tokens, config)

                Case 477
                    result = CreateRule_Predicateconcat(.Tokens, config)

                Case 478
                    result = CreateRule_Not_Not(.Tokens, config)

                Case 479
                    result = CreateRule_Not(.Tokens, config)

                Case 480
                    result = CreateRule_Predicate_Eq(.Tokens, config)

                Case 481
                    result = CreateRule_Predicate_Lt(.Tokens, config)

                Case 482
                    result = CreateRule_Predicate_Lteq(.Tokens, config)

                Case 483
                    result = CreateRule_Predicate_Gt(.Tokens, config)

                Case 484
                    result = CreateRule_Predicate_Gteq(.Tokens, config)

                Case 485
                    result = CreateRule_Predicate_Ltgt(.Tokens, config)

                Case 486
                    result = CreateRule_Predicate_Exclameq(.Tokens, config)

                Case 487
                    result = CreateRule_Predicate_Ends_With(.Tokens, config)

                Case 488
                    result = CreateRule_Predicate_Starts_With(.Tokens, config)

                Case 489
                    result = CreateRule_Predicate_Contains(.Tokens, config)

                Case 490
                    result = CreateRule_Predicate_Ends_With_Lparen_Rparen(.Tokens, config)

                Case 491
                    result = CreateRule_Predicate_Starts_With_Lparen_Rparen(.Tokens, config)

                Case 492
                    result = CreateRule_Predicate_Contains_Lparen_Rparen(.Tokens, config)

                Case 493
                    result = CreateRule_Predicate_Like(.Tokens, config)

                Case 494
                    result = CreateRule_Predicate_Between_And(.Tokens, config)

                Case 495
                    result = CreateRule_Predicate_Is_Null(.Tokens, config)

                Case 496
                    result = CreateRule_Predicate_Is_Undefined(.Tokens, config)

                Case 497
                    result = CreateRule_Predicate_Is_Select_all(.Tokens, config)

                Case 498
                    result = CreateRule_Predicate_In_Lparen_Rparen(.Tokens, config)

                Case 499
                    result = CreateRule_Predicate_In(.Tokens, config)

                Case 500
                    result = CreateRule_Predicate_In_Lparen_Rparen2(.Tokens, config)

                Case 501
                    result = CreateRule_Predicate_That_Lparen_Rparen(.Tokens, config)

                Case 502
                    result = CreateRule_Predicate_Exists_Lparen_Rparen(.Tokens, config)

                Case 503
                    result = CreateRule_Predicate_Is_Distinct_From(.Tokens, config)

                Case 504
                    result = CreateRule_Predicate(.Tokens, config)

                ' Indexes 505 to 508 are four Optionaladditionallimit handlers, in the same Lt,
                ' Lteq, Eq, bare order as the advanced set at 452 to 455, exactly 53 lower.
                ' Indexes 509 and 510 are the Thatsubquery pair.
                Case 505
                    result = CreateRule_Optionaladditionallimit_Lt(.Tokens, config)

                Case 506
                    result = CreateRule_Optionaladditionallimit_Lteq(.Tokens, config)

                Case 507
                    result = CreateRule_Optionaladditionallimit_Eq(.Tokens, config)

                Case 508
                    result = CreateRule_Optionaladditionallimit(.Tokens, config)

                Case 509
                    result = CreateRule_Thatsubquery(.Tokens, config)

                Case 510
                    result = CreateRule_Thatsubquery2(.Tokens, config)

                ' Indexes 511 and 512 are the Expressionlist pair. Indexes 513 to 515 are three
                ' Expression handlers (Plus, Minus, bare), with no Times variant as in the
                ' advanced set. Then come four Multexpression handlers (516 to 519) and four
                ' Unaryexp handlers (520 to 523). Index 515 reaches the bare
                ' CreateRule_Expression.
                Case 511
                    result = CreateRule_Expressionlist_Comma(.Tokens, config)

                Case 512
                    result = CreateRule_Expressionlist(.Tokens, config)

                Case 513
                    result = CreateRule_Expression_Plus(.Tokens, config)

                Case 514
                    result = CreateRule_Expression_Minus(.Tokens, config)

                Case 515
                    result = CreateRule_Expression(.Tokens, config)

                Case 516
                    result = CreateRule_Multexpression_Times(.Tokens, config)

                Case 517
                    result = CreateRule_Multexpression_Div(.Tokens, config)

                Case 518
                    result = CreateRule_Multexpression_Percent(.Tokens, config)

                Case 519
                    result = CreateRule_Multexpression(.Tokens, config)

                Case 520
                    result = CreateRule_Unaryexp_Minus(.Tokens, config)

                Case 521
                    result = CreateRule_Unaryexp_Plus(.Tokens, config)

                Case 522
                    result = CreateRule_Unaryexp_Tilde(.Tokens, config)

                Case 523
                    result = CreateRule_Unaryexp(.Tokens, config)

                ' Indexes 524 to 537: Collation_Collate, Optionalcollation pair,
                ' Collationname_Identifier, four Columnfilterclause handlers, then the
                ' Additionaltable, Emptyableexpressionorpredicatelist and
                ' Expressionorpredicatelist pairs. The last pair reverses the usual order: the
                ' bare CreateRule_Expressionorpredicatelist is at 536 and its _Comma handler at
                ' 537, while in other list pairs, such as 511 and 512, the _Comma handler comes
                ' first.
                Case 524
                    result = CreateRule_Collation_Collate(.Tokens, config)

                Case 525
                    result = CreateRule_Optionalcollation(.Tokens, config)

                Case 526
                    result = CreateRule_Optionalcollation2(.Tokens, config)

                Case 527
                    result = CreateRule_Collationname_Identifier(.Tokens, config)

                Case 528
                    result = CreateRule_Columnfilterclause_Where_Lparen_Rparen(.Tokens, config)

                Case 529
                    result = CreateRule_Columnfilterclause_Case_Lparen_Rparen(.Tokens, config)

                Case 530
                    result = CreateRule_Columnfilterclause_Filter_Lparen_Rparen(.Tokens, config)

                Case 531
                    result = CreateRule_Columnfilterclause(.Tokens, config)

                Case 532
                    result = CreateRule_Additionaltable_Using_Lparen_Rparen(.Tokens, config)

                Case 533
                    result = CreateRule_Additionaltable(.Tokens, config)

                Case 534
                    result = CreateRule_Emptyableexpressionorpredicatelist(.Tokens, config)

                Case 535
                    result = CreateRule_Emptyableexpressionorpredicatelist2(.Tokens, config)

                Case 536
                    result = CreateRule_Expressionorpredicatelist(.Tokens, config)

                Case 537
                    result = CreateRule_Expressionorpredicatelist_Comma(.Tokens, config)

                ' Indexes 538 to 544 are seven Specialfunction handlers and 545 to 548 four
                ' Specialfunctionname handlers suffixed Left, Right, Replace and Concat. Then come
                ' Optionalover (549 and 550), Over_Over_Lparen_Rparen (551) and Overdefinition
                ' (552). The Cast handler at 538 and the Convert handler at 539 each have their
                ' own Case, so each receives only the tokens of its own reduction.
                Case 538
                    result = CreateRule_Specialfunction_Cast_Lparen_As_Rparen(.Tokens, config)

                Case 539
                    result = CreateRule_Specialfunction_Convert_Lparen_Comma_Rparen(.Tokens, config)

                Case 540
                    result = CreateRule_Specialfunction_Lparen_Rparen(.Tokens, config)

                Case 541
                    result = CreateRule_Specialfunction_Lparen_Comma_Rparen(.Tokens, config)

                Case 542
                    result = CreateRule_Specialfunction_Lparen_Comma_Comma_Rparen(.Tokens, config)

                Case 543
                    result = CreateRule_Specialfunction_Lparen_Rparen2(.Tokens, config)

                Case 544
                    result = CreateRule_Specialfunction(.Tokens, config)

                Case 545
                    result = CreateRule_Specialfunctionname_Left(.Tokens, config)

                Case 546
                    result = CreateRule_Specialfunctionname_Right(.Tokens, config)

                Case 547
                    result = CreateRule_Specialfunctionname_Replace(.Tokens, config)

                Case 548
                    result = CreateRule_Specialfunctionname_Concat(.Tokens, config)

                Case 549
                    result = CreateRule_Optionalover(.Tokens, config)

                Case 550
                    result = CreateRule_Optionalover2(.Tokens, config)

                Case 551
                    result = CreateRule_Over_Over_Lparen_Rparen(.Tokens, config)

                Case 552
                    result = CreateRule_Overdefinition(.Tokens, config)

                ' Indexes 553 to 564: Dbfunction pair, String_agg at 555, Withingroup pair,
                ' Partitionlist pair, Optionalcolumnnamelist pair, Partitionword_Partition at 562
                ' and Optionalby pair. Index 556 reaches
                ' CreateRule_Withingroup_Within_Group_Lparen_Order_By_Rparen and 557 the bare
                ' CreateRule_Withingroup.
                Case 553
                    result = CreateRule_Dbfunction(.Tokens, config)

                Case 554
                    result = CreateRule_Dbfunction2(.Tokens, config)

                Case 555
                    result = CreateRule_String_agg_String_agg_Lparen_Rparen(.Tokens, config)

                Case 556
                    result = CreateRule_Withingroup_Within_Group_Lparen_Order_By_Rparen(.Tokens, config)

                Case 557
                    result = CreateRule_Withingroup(.Tokens, config)

                Case 558
                    result = CreateRule_Partitionlist(.Tokens, config)

                Case 559
                    result = CreateRule_Partitionlist2(.Tokens, config)

                Case 560
                    result = CreateRule_Optionalcolumnnamelist(.Tokens, config)

                Case 561
                    result = CreateRule_Optionalcolumnnamelist2(.Tokens, config)

                Case 562
                    result = CreateRule_Partitionword_Partition(.Tokens, config)

                Case 563
                    result = CreateRule_Optionalby_By(.Tokens, config)

                Case 564
                    result = CreateRule_Optionalby(.Tokens, config)

                ' Indexes 565 to 570 are six Framing handlers; the bare one is at 565 and
                ' CreateRule_Framing2 is at 570, after the four suffixed ones. Then come Frametype
                ' (571 and 572), Framerange (573 and 574), Start (575), Between_Between_And (576)
                ' and five Bound handlers (577 to 581). Index 579 runs
                ' CreateRule_Bound_Current_Row.
                Case 565
                    result = CreateRule_Framing(.Tokens, config)

                Case 566
                    result = CreateRule_Framing_Previous_Rows(.Tokens, config)

                Case 567
                    result = CreateRule_Framing_All_Rows(.Tokens, config)

                Case 568
                    result = CreateRule_Framing_Next_Row(.Tokens, config)

                Case 569
                    result = CreateRule_Framing_Previous_Row(.Tokens, config)

                Case 570
                    result = CreateRule_Framing2(.Tokens, config)

                Case 571
                    result = CreateRule_Frametype_Rows(.Tokens, config)

                Case 572
                    result = CreateRule_Frametype_Range(.Tokens, config)

                Case 573
                    result = CreateRule_Framerange(.Tokens, config)

                Case 574
                    result = CreateRule_Framerange2(.Tokens, config)

                Case 575
                    result = CreateRule_Start(.Tokens, config)

                Case 576
                    result = CreateRule_Between_Between_And(.Tokens, config)

                Case 577
                    result = CreateRule_Bound_Unbounded_Preceding(.Tokens, config)

                Case 578
                    result = CreateRule_Bound_Integerliteral_Preceding(.Tokens, config)

                Case 579
                    result = CreateRule_Bound_Current_Row(.Tokens, config)

                Case 580
                    result = CreateRule_Bound_Integerliteral_Following(.Tokens, config)

                Case 581
                    result = CreateRule_Bound_Unbounded_Following(.Tokens, config)

                ' Indexes 582 to 606: four Case handlers (582 to 585), then the Casetype,
                ' Casewhenlist, Casewhen and Caseelse pairs. After them come four Tdfunctionname
                ' handlers (594 to 597), six Iiffunction handlers (598 to 603) and three Style
                ' handlers (604 to 606). Index 603 reaches CreateRule_Iiffunction_Avgif, the last
                ' of the six.
                Case 582
                    result = CreateRule_Case_Case_End(.Tokens, config)

                Case 583
                    result = CreateRule_Case_Iflparen_Rparen(.Tokens, config)

                Case 584
                    result = CreateRule_Case_Iflparen_Comma_Rparen(.Tokens, config)

                Case 585
                    result = CreateRule_Case_Iflparen_Comma_Comma_Rparen(.Tokens, config)

                Case 586
                    result = CreateRule_Casetype(.Tokens, config)

                Case 587
                    result = CreateRule_Casetype2(.Tokens, config)

                Case 588
                    result = CreateRule_Casewhenlist(.Tokens, config)

                Case 589
                    result = CreateRule_Casewhenlist2(.Tokens, config)

                Case 590
                    result = CreateRule_Casewhen_When_Then(.Tokens, config)

                Case 591
                    result = CreateRule_Casewhen_Value_When(.Tokens, config)

                Case 592
                    result = CreateRule_Caseelse_Else(.Tokens, config)

                Case 593
                    result = CreateRule_Caseelse(.Tokens, config)

                Case 594
                    result = CreateRule_Tdfunctionname_Td(.Tokens, config)

                Case 595
                    result = CreateRule_Tdfunctionname_Ytd(.Tokens, config)

                Case 596
                    result = CreateRule_Tdfunctionname_Qtd(.Tokens, config)

                Case 597
                    result = CreateRule_Tdfunctionname_Mtd(.Tokens, config)

                Case 598
                    result = CreateRule_Iiffunction_Iif(.Tokens, config)

                Case 599
                    result = CreateRule_Iiffunction_Sumif(.Tokens, config)

                Case 600
                    result = CreateRule_Iiffunction_Maxif(.Tokens, config)

                Case 601
                    result = CreateRule_Iiffunction_Minif(.Tokens, config)

                Case 602
                    result = CreateRule_Iiffunction_Countif(.Tokens, config)

                Case 603
                    result = CreateRule_Iiffunction_Avgif(.Tokens, config)

                Case 604
                    result = CreateRule_Style_Comma_Integerliteral(.Tokens, config)

                ' Style_Comma_Integerliteral at 604 and Style_Comma at 605 are separate handlers,
                ' so the two forms can build different objects even though both names begin with
                ' Style_Comma.
                Case 605
                    result = CreateRule_Style_Comma(.Tokens, config)

                Case 606
                    result = CreateRule_Style(.Tokens, config)

                ' Indexes 607 to 619: Functionargumentsoptional pair,
                ' Functionarguments_Lparen_Rparen (609), Distinct pair, three Argumentlist
                ' handlers (612 to 614), Argumentitem pair, Windowargument (617) and Foreachclause
                ' pair. Argumentlist has three entries, _Comma at 612, bare at 613 and
                ' Argumentlist2 at 614, so it is not one of the usual pairs.
                Case 607
                    result = CreateRule_Functionargumentsoptional(.Tokens, config)

                Case 608
                    result = CreateRule_Functionargumentsoptional2(.Tokens, config)

                Case 609
                    result = CreateRule_Functionarguments_Lparen_Rparen(.Tokens, config)

                Case 610
                    result = CreateRule_Distinct_Distinct(.Tokens, config)

                Case 611
                    result = CreateRule_Distinct(.Tokens, config)

                Case 612
                    result = CreateRule_Argumentlist_Comma(.Tokens, config)

                Case 613
                    result = CreateRule_Argumentlist(.Tokens, config)

                Case 614
                    result = CreateRule_Argumentlist2(.Tokens, config)

                Case 615
                    result = CreateRule_Argumentitem(.Tokens, config)

                Case 616
                    result = CreateRule_Argumentitem_Eq(.Tokens, config)

                Case 617
                    result = CreateRule_Windowargument(.Tokens, config)

                Case 618
                    result = CreateRule_Foreachclause_For_Each(.Tokens, config)

                Case 619
                    result = CreateRule_Foreachclause(.Tokens, config)

                ' Indexes 620 to 625: Soloifstm_If, Ifelsestm_If, the Else pair, Whilestm_While
                ' and Breakstm_Break. Soloifstm and Ifelsestm are separate handlers at 620 and
                ' 621, so changing how one is built does not affect the other.
                Case 620
                    result = CreateRule_Soloifstm_If(.Tokens, config)

                Case 621
                    result = CreateRule_Ifelsestm_If(.Tokens, config)

                Case 622
                    result = CreateRule_Else_Else(.Tokens, config)

                Case 623
                    result = CreateRule_Else(.Tokens, config)

                Case 624
                    result = CreateRule_Whilestm_While(.Tokens, config)

                Case 625
                    result = CreateRule_Breakstm_Break(.Tokens, config)

                ' Indexes 626 to 648 cover Deletestm, Truncatestm, Insertstm, Insertvalues,
                ' Bulkstm, Bulkinsertstm, Withbulkinsertoptions, three Truncateordeleteand
                ' handlers and four Updatestm handlers (640 to 643). Then come Deleteandinsertstm
                ' (644), Truncateandinsertstm (645), the Mergestm pair and Etlbasicoptions (648).
                ' Index 642 reaches CreateRule_Updatestm_Updateall and 643 reaches
                ' CreateRule_Updatestm_Updatehistory.
                Case 626
                    result = CreateRule_Deletestm_Delete_From(.Tokens, config)

                Case 627
                    result = CreateRule_Deletestm_Delete(.Tokens, config)

                Case 628
                    result = CreateRule_Truncatestm_Truncate_Table(.Tokens, config)

                Case 629
                    result = CreateRule_Insertstm_Insert_Lparen_Rparen(.Tokens, config)

                Case 630
                    result = CreateRule_Insertstm_Insert(.Tokens, config)

                Case 631
                    result = CreateRule_Insertvalues_Values_Lparen_Rparen(.Tokens, config)

                Case 632
                    result = CreateRule_Insertvalues(.Tokens, config)

                Case 633
                    result = CreateRule_Bulkstm_Bulk(.Tokens, config)

                Case 634
                    result = CreateRule_Bulkinsertstm_Bulkinsert_From(.Tokens, config)

                Case 635
                    result = CreateRule_Withbulkinsertoptions(.Tokens, config)

                Case 636
                    result = CreateRule_Withbulkinsertoptions_Semi(.Tokens, config)

                Case 637
                    result = CreateRule_Truncateordeleteand_Truncate_And(.Tokens, config)

                Case 638
                    result = CreateRule_Truncateordeleteand_Delete_And(.Tokens, config)

                Case 639
                    result = CreateRule_Truncateordeleteand(.Tokens, config)

                Case 640
                    result = CreateRule_Updatestm_Update_Set(.Tokens, config)

                Case 641
                    result = CreateRule_Updatestm_Update(.Tokens, config)

                Case 642
                    result = CreateRule_Updatestm_Updateall(.Tokens, config)

                Case 643
                    result = CreateRule_Updatestm_Updatehistory(.Tokens, config)

                Case 644
                    result = CreateRule_Deleteandinsertstm_Deleteandinsert(.Tokens, config)

                Case 645
                    result = CreateRule_Truncateandinsertstm_Truncateandinsert(.Tokens, config)

                Case 646
                    result = CreateRule_Mergestm_Merge_Using_On(.Tokens, config)

                Case 647
                    result = CreateRule_Mergestm_Merge(.Tokens, config)

                Case 648
                    result = CreateRule_Etlbasicoptions(.Tokens, config)

                ' Indexes 649 to 666: the Optionalidentity, Noaudit, Nobk and Noalter pairs, eight
                ' Mergetype handlers (657 to 664) and the Tableasalias pair. The Mergetype
                ' handlers run Upsert, Clone, Soft_Delete, History, All, Incremental, Update and
                ' bare, so index 660 returns the result of CreateRule_Mergetype_History.
                Case 649
                    result = CreateRule_Optionalidentity_Lparen_Rparen(.Tokens, config)

                Case 650
                    result = CreateRule_Optionalidentity(.Tokens, config)

                Case 651
                    result = CreateRule_Noaudit_No_audit(.Tokens, config)

                Case 652
                    result = CreateRule_Noaudit(.Tokens, config)

                Case 653
                    result = CreateRule_Nobk_No_bk(.Tokens, config)

                Case 654
                    result = CreateRule_Nobk(.Tokens, config)

                Case 655
                    result = CreateRule_Noalter_No_alter(.Tokens, config)

                Case 656
                    result = CreateRule_Noalter(.Tokens, config)

                Case 657
                    result = CreateRule_Mergetype_Upsert(.Tokens, config)

                Case 658
                    result = CreateRule_Mergetype_Clone(.Tokens, config)

                Case 659
                    result = CreateRule_Mergetype_Soft_Delete(.Tokens, config)

                Case 660
                    result = CreateRule_Mergetype_History(.Tokens, config)

                Case 661
                    result = CreateRule_Mergetype_All(.Tokens, config)

                Case 662
                    result = CreateRule_Mergetype_Incremental(.Tokens, config)

                Case 663
                    result = CreateRule_Mergetype_Update(.Tokens, config)

                Case 664
                    result = CreateRule_Mergetype(.Tokens, config)

                Case 665
                    result = CreateRule_Tableasalias(.Tokens, config)

                Case 666
                    result = CreateRule_Tableasalias_As(.Tokens, config)

                ' Indexes 667 to 688: the Whenmatched, Whenmatchedand, Whennotmatched,
                ' Whennotmatchedbysource, Whennotmatchedbysourceaction, All and Into pairs,
                ' Partition_Partition_Lparen_Rparen (681), the Optionalpartition and Optionalfrom
                ' pairs, and three Source handlers. The Whennotmatchedbysourceaction pair has no
                ' bare handler; 675 is Update_Set and 676 is Delete.
                Case 667
                    result = CreateRule_Whenmatched_Whenmatched_Then_Update_Set(.Tokens, config)

                Case 668
                    result = CreateRule_Whenmatched(.Tokens, config)

                Case 669
                    result = CreateRule_Whenmatchedand_And(.Tokens, config)

                Case 670
                    result = CreateRule_Whenmatchedand(.Tokens, config)

                Case 671
                    result = CreateRule_Whennotmatched_Whennotmatchedthen_Insert_Lparen_Rparen_Values_Lparen_Rparen(.Tokens, config)

                Case 672
                    result = CreateRule_Whennotmatched(.Tokens, config)

                Case 673
                    result = CreateRule_Whennotmatchedbysource_Whennotmatchedbysource_Then(.Tokens, config)

                Case 674
                    result = CreateRule_Whennotmatchedbysource(.Tokens, config)

                Case 675
                    result = CreateRule_Whennotmatchedbysourceaction_Update_Set(.Tokens, config)

                Case 676
                    result = CreateRule_Whennotmatchedbysourceaction_Delete(.Tokens, config)

                Case 677
                    result = CreateRule_All_All(.Tokens, config)

                Case 678
                    result = CreateRule_All(.Tokens, config)

                Case 679
                    result = CreateRule_Into_Into(.Tokens, config)

                Case 680
                    result = CreateRule_Into(.Tokens, config)

                Case 681
                    result = CreateRule_Partition_Partition_Lparen_Rparen(.Tokens, config)

                Case 682
                    result = CreateRule_Optionalpartition(.Tokens, config)

                Case 683
                    result = CreateRule_Optionalpartition2(.Tokens, config)

                Case 684
                    result = CreateRule_Optionalfrom_From(.Tokens, config)

                Case 685
                    result = CreateRule_Optionalfrom(.Tokens, config)

                Case 686
                    result = CreateRule_Source(.Tokens, config)

                Case 687
                    result = CreateRule_Source_Lparen_Rparen(.Tokens, config)

                Case 688
                    result = CreateRule_Source2(.Tokens, config)

                ' Indexes 689 to 704: Dropviewstm, Createviewstm, View, Viewcontent pair,
                ' Viewname_Identifier, then the two extended property statement handlers (695 and
                ' 696). After them come three Extendedpropertyvalue handlers, four
                ' Extendedpropertytarget handlers (700 to 703) and Extendedpropertyname_Identifier
                ' at 704. Index 702 reaches
                ' CreateRule_Extendedpropertytarget_Column_Lparen_Rparen.
                Case 689
                    result = CreateRule_Dropviewstm_Drop_View(.Tokens, config)

                Case 690
                    result = CreateRule_Createviewstm_Create_View(.Tokens, config)

                Case 691
                    result = CreateRule_View(.Tokens, config)

                Case 692
                    result = CreateRule_Viewcontent(.Tokens, config)

                Case 693
                    result = CreateRule_Viewcontent2(.Tokens, config)

                Case 694
                    result = CreateRule_Viewname_Identifier(.Tokens, config)

                Case 695
                    result = CreateRule_Dropextendedpropertystm_Drop_Extended_Property_On(.Tokens, config)

                Case 696
                    result = CreateRule_Createextendedpropertystm_Create_Extended_Property_On(.Tokens, config)

                Case 697
                    result = CreateRule_Extendedpropertyvalue_As(.Tokens, config)

                Case 698
                    result = CreateRule_Extendedpropertyvalue(.Tokens, config)

                Case 699
                    result = CreateRule_Extendedpropertyvalue2(.Tokens, config)

                Case 700
                    result = CreateRule_Extendedpropertytarget_Procedure(.Tokens, config)

                Case 701
                    result = CreateRule_Extendedpropertytarget_Table(.Tokens, config)

                Case 702
                    result = CreateRule_Extendedpropertytarget_Column_Lparen_Rparen(.Tokens, config)

                Case 703
                    result = CreateRule_Extendedpropertytarget_Database(.Tokens, config)

                Case 704
                    result = CreateRule_Extendedpropertyname_Identifier(.Tokens, config)

                ' Indexes 705 to 728: Dropprocedurestm, Createprocedurestm, the Proceduretype
                ' pair, Procedure (709), the Optionalprocedurename pair and three Procedurebody
                ' handlers. Then come the Procedureparams pair, Procedurename and Functionname
                ' identifiers, the Withoutlogger pair, three Parameterlist handlers, the Parameter
                ' pair and three Output handlers. The Output handlers are Output_Out at 726,
                ' Output_Output at 727 and the bare one at 728.
                Case 705
                    result = CreateRule_Dropprocedurestm_Drop_Procedure(.Tokens, config)

                Case 706
                    result = CreateRule_Createprocedurestm_Create_Procedure(.Tokens, config)

                Case 707
                    result = CreateRule_Proceduretype_Main(.Tokens, config)

                Case 708
                    result = CreateRule_Proceduretype(.Tokens, config)

                Case 709
                    result = CreateRule_Procedure(.Tokens, config)

                Case 710
                    result = CreateRule_Optionalprocedurename(.Tokens, config)

                Case 711
                    result = CreateRule_Optionalprocedurename2(.Tokens, config)

                Case 712
                    result = CreateRule_Procedurebody(.Tokens, config)

                Case 713
                    result = CreateRule_Procedurebody2(.Tokens, config)

                Case 714
                    result = CreateRule_Procedurebody3(.Tokens, config)

                Case 715
                    result = CreateRule_Procedureparams_Lparen_Rparen(.Tokens, config)

                Case 716
                    result = CreateRule_Procedureparams(.Tokens, config)

                Case 717
                    result = CreateRule_Procedurename_Identifier(.Tokens, config)

                Case 718
                    result = CreateRule_Functionname_Identifier(.Tokens, config)

                Case 719
                    result = CreateRule_Withoutlogger_Without_Logger(.Tokens, config)

                Case 720
                    result = CreateRule_Withoutlogger(.Tokens, config)

                Case 721
                    result = CreateRule_Parameterlist_Comma(.Tokens, config)

                Case 722
                    result = CreateRule_Parameterlist(.Tokens, config)

                Case 723
                    result = CreateRule_Parameterlist2(.Tokens, config)

                Case 724
                    result = CreateRule_Parameter(.Tokens, config)

                Case 725
                    result = CreateRule_Parameter2(.Tokens, config)

                Case 726
                    result = CreateRule_Output_Out(.Tokens, config)

                Case 727
                    result = CreateRule_Output_Output(.Tokens, config)

                Case 728
                    result = CreateRule_Output(.Tokens, config)

                ' Indexes 729 to 741: three As handlers (As_As, As_Is, bare), the Defaultvalue
                ' pair, Dropfunctionstm and Createfunctionstm, two Function handlers, the
                ' Returnstm pair and the Functionbody pair. Index 737 runs
                ' CreateRule_Function_Lparen_Rparen_Returns_Table; the handler at 736 has the same
                ' name without _Table.
                Case 729
                    result = CreateRule_As_As(.Tokens, config)

                Case 730
                    result = CreateRule_As_Is(.Tokens, config)

                Case 731
                    result = CreateRule_As(.Tokens, config)

                Case 732
                    result = CreateRule_Defaultvalue_Eq(.Tokens, config)

                Case 733
                    result = CreateRule_Defaultvalue(.Tokens, config)

                Case 734
                    result = CreateRule_Dropfunctionstm_Drop_Function(.Tokens, config)

                Case 735
                    result = CreateRule_Createfunctionstm_Create_Function(.Tokens, config)

                Case 736
                    result = CreateRule_Function_Lparen_Rparen_Returns(.Tokens, config)

                Case 737
                    result = CreateRule_Function_Lparen_Rparen_Returns_Table(.Tokens, config)

                Case 738
                    result = CreateRule_Returnstm_Return(.Tokens, config)

                Case 739
                    result = CreateRule_Returnstm_Return2(.Tokens, config)

                Case 740
                    result = CreateRule_Functionbody(.Tokens, config)

                Case 741
                    result = CreateRule_Functionbody2(.Tokens, config)

                ' Indexes 742 to 764: Createfilestm, Filekey, Dropfilestm,
                ' Declarelogger_Declare_Semi, Logger_Logger, the Default pair,
                ' Loggername_Identifier, and the Optionalparameterlist and Loggerclauselist pairs.
                ' Then come Loggerclause_Begin_End, four Clausetype handlers (755 to 758), and six
                ' singles from Procedureinit at 759 to Finalization at 764. Each of those six has
                ' exactly one Case.
                Case 742
                    result = CreateRule_Createfilestm_Create_File(.Tokens, config)

                Case 743
                    result = CreateRule_Filekey(.Tokens, config)

                Case 744
                    result = CreateRule_Dropfilestm_Drop_File(.Tokens, config)

                Case 745
                    result = CreateRule_Declarelogger_Declare_Semi(.Tokens, config)

                Case 746
                    result = CreateRule_Logger_Logger(.Tokens, config)

                Case 747
                    result = CreateRule_Default_Default(.Tokens, config)

                Case 748
                    result = CreateRule_Default(.Tokens, config)

                Case 749
                    result = CreateRule_Loggername_Identifier(.Tokens, config)

                Case 750
                    result = CreateRule_Optionalparameterlist_Lparen_Rparen(.Tokens, config)

                Case 751
                    result = CreateRule_Optionalparameterlist(.Tokens, config)

                Case 752
                    result = CreateRule_Loggerclauselist(.Tokens, config)

                Case 753
                    result = CreateRule_Loggerclauselist2(.Tokens, config)

                Case 754
                    result = CreateRule_Loggerclause_Begin_End(.Tokens, config)

                Case 755
                    result = CreateRule_Clausetype(.Tokens, config)

                Case 756
                    result = CreateRule_Clausetype2(.Tokens, config)

                Case 757
                    result = CreateRule_Clausetype3(.Tokens, config)

                Case 758
                    result = CreateRule_Clausetype4(.Tokens, config)

                Case 759
                    result = CreateRule_Procedureinit_Procedure(.Tokens, config)

                Case 760
                    result = CreateRule_Procedurefinalizization_Procedure(.Tokens, config)

                Case 761
                    result = CreateRule_Statementinit_Statement(.Tokens, config)

                Case 762
                    result = CreateRule_Statementfinalizization_Statement(.Tokens, config)

                Case 763
                    result = CreateRule_Initialization_Initialization(.Tokens, config)

                Case 764
                    result = CreateRule_Finalization_Finalization(.Tokens, config)

                ' Indexes 765 to 779: Declarestm_Declare, then the Declarelist,
                ' Optionaldeclarelist, Variabledeclaration and Variabledeclarationlist pairs,
                ' three Onoff handlers, the Setstm pair and Variablename_Identifier. The
                ' Variabledeclaration pair lists the bare handler first, at 770, and the _Eq
                ' handler second, at 771.
                Case 765
                    result = CreateRule_Declarestm_Declare(.Tokens, config)

                Case 766
                    result = CreateRule_Declarelist(.Tokens, config)

                Case 767
                    result = CreateRule_Declarelist2(.Tokens, config)

                Case 768
                    result = CreateRule_Optionaldeclarelist(.Tokens, config)

                Case 769
                    result = CreateRule_Optionaldeclarelist2(.Tokens, config)

                Case 770
                    result = CreateRule_Variabledeclaration(.Tokens, config)

                Case 771
                    result = CreateRule_Variabledeclaration_Eq(.Tokens, config)

                Case 772
                    result = CreateRule_Variabledeclarationlist_Comma(.Tokens, config)

                Case 773
                    result = CreateRule_Variabledeclarationlist(.Tokens, config)

                Case 774
                    result = CreateRule_Onoff_On(.Tokens, config)

                Case 775
                    result = CreateRule_Onoff_Off(.Tokens, config)

                Case 776
                    result = CreateRule_Onoff(.Tokens, config)

                Case 777
                    result = CreateRule_Setstm_Set(.Tokens, config)

                Case 778
                    result = CreateRule_Setstm_Set2(.Tokens, config)

                Case 779
                    result = CreateRule_Variablename_Identifier(.Tokens, config)

                ' Indexes 780 to 791: Executestm pair, three Executeprocedurename handlers (782 to
                ' 784, bare, Load and Bulk), Executeword pair (Execute and Exec), three Execparams
                ' handlers and Execparam pair. Executeword_Execute at 785 and Executeword_Exec at
                ' 786 are separate handlers, so the two spellings can produce different objects.
                Case 780
                    result = CreateRule_Executestm(.Tokens, config)

                Case 781
                    result = CreateRule_Executestm_Eq(.Tokens, config)

                Case 782
                    result = CreateRule_Executeprocedurename(.Tokens, config)

                Case 783
                    result = CreateRule_Executeprocedurename_Load(.Tokens, config)

                Case 784
                    result = CreateRule_Executeprocedurename_Bulk(.Tokens, config)

                Case 785
                    result = CreateRule_Executeword_Execute(.Tokens, config)

                Case 786
                    result = CreateRule_Executeword_Exec(.Tokens, config)

                Case 787
                    result = CreateRule_Execparams_Comma(.Tokens, config)

                Case 788
                    result = CreateRule_Execparams(.Tokens, config)

                Case 789
                    result = CreateRule_Execparams2(.Tokens, config)

                Case 790
                    result = CreateRule_Execparam(.Tokens, config)

                Case 791
                    result = CreateRule_Execparam_Eq(.Tokens, config)

                ' Indexes 792 to 805: the Createtablestm, Fact and Optionalrows pairs,
                ' Droptablestm_Drop_Table at 798, three Oralterorreplace handlers, and the
                ' Ifexists and Ifnotexists pairs. Oralterorreplace lists Or_Alter at 799 before
                ' Or_Replace at 800; the later Orreplace set at 912 and 913 puts them the other
                ' way round.
                Case 792
                    result = CreateRule_Createtablestm_Create_Table_Lparen_Rparen(.Tokens, config)

                Case 793
                    result = CreateRule_Createtablestm_Create_Table(.Tokens, config)

                Case 794
                    result = CreateRule_Fact_Fact(.Tokens, config)

                Case 795
                    result = CreateRule_Fact(.Tokens, config)

                Case 796
                    result = CreateRule_Optionalrows(.Tokens, config)

                Case 797
                    result = CreateRule_Optionalrows2(.Tokens, config)

                Case 798
                    result = CreateRule_Droptablestm_Drop_Table(.Tokens, config)

                Case 799
                    result = CreateRule_Oralterorreplace_Or_Alter(.Tokens, config)

                Case 800
                    result = CreateRule_Oralterorreplace_Or_Replace(.Tokens, config)

                Case 801
                    result = CreateRule_Oralterorreplace(.Tokens, config)

                Case 802
                    result = CreateRule_Ifexists_If_Exists(.Tokens, config)

                Case 803
                    result = CreateRule_Ifexists(.Tokens, config)

                Case 804
                    result = CreateRule_Ifnotexists_If_Not_Exists(.Tokens, config)

                Case 805
                    result = CreateRule_Ifnotexists(.Tokens, config)

                ' Indexes 806 to 835: the Createcolumnlist and Createcolumn pairs, three
                ' Tableconstraint handlers, the Optionalconstraintname pair,
                ' Constraintname_Identifier and four Tableconstraintdefinition handlers. Then come
                ' Columndefinition, the Createcolumndefinition, Optionaltype,
                ' Optionalconstraintlist and Constraintlist pairs, Checkconstraint and six
                ' Columnconstraint handlers (830 to 835). Columnconstraint N sits at 828 + N for N
                ' from 2 to 6.
                Case 806
                    result = CreateRule_Createcolumnlist_Comma(.Tokens, config)

                Case 807
                    result = CreateRule_Createcolumnlist(.Tokens, config)

                Case 808
                    result = CreateRule_Createcolumn(.Tokens, config)

                Case 809
                    result = CreateRule_Createcolumn2(.Tokens, config)

                Case 810
                    result = CreateRule_Tableconstraint_Constraint(.Tokens, config)

                Case 811
                    result = CreateRule_Tableconstraint_Index(.Tokens, config)

                Case 812
                    result = CreateRule_Tableconstraint(.Tokens, config)

                Case 813
                    result = CreateRule_Optionalconstraintname(.Tokens, config)

                Case 814
                    result = CreateRule_Optionalconstraintname2(.Tokens, config)

                Case 815
                    result = CreateRule_Constraintname_Identifier(.Tokens, config)

                Case 816
                    result = CreateRule_Tableconstraintdefinition(.Tokens, config)

                Case 817
                    result = CreateRule_Tableconstraintdefinition2(.Tokens, config)

                Case 818
                    result = CreateRule_Tableconstraintdefinition3(.Tokens, config)

                Case 819
                    result = CreateRule_Tableconstraintdefinition4(.Tokens, config)

                Case 820
                    result = CreateRule_Columndefinition(.Tokens, config)

                Case 821
                    result = CreateRule_Createcolumndefinition(.Tokens, config)

                Case 822
                    result = CreateRule_Createcolumndefinition_As(.Tokens, config)

                Case 823
                    result = CreateRule_Optionaltype(.Tokens, config)

                Case 824
                    result = CreateRule_Optionaltype2(.Tokens, config)

                Case 825
                    result = CreateRule_Optionalconstraintlist(.Tokens, config)

                Case 826
                    result = CreateRule_Optionalconstraintlist2(.Tokens, config)

                Case 827
                    result = CreateRule_Constraintlist(.Tokens, config)

                Case 828
                    result = CreateRule_Constraintlist2(.Tokens, config)

                Case 829
                    result = CreateRule_Checkconstraint_Check_Lparen_Rparen(.Tokens, config)

                Case 830
                    result = CreateRule_Columnconstraint(.Tokens, config)

                Case 831
                    result = CreateRule_Columnconstraint2(.Tokens, config)

                Case 832
                    result = CreateRule_Columnconstraint3(.Tokens, config)

                Case 833
                    result = CreateRule_Columnconstraint4(.Tokens, config)

                Case 834
                    result = CreateRule_Columnconstraint5(.Tokens, config)

                Case 835
                    result = CreateRule_Columnconstraint6(.Tokens, config)

                ' Indexes 836 to 862: Nullnotnull pair, three Identityconstraint handlers, three
                ' Integervalue handlers (Minus, Plus, bare), Defaultconstraint, Uniqueconstraint,
                ' three Uniquetype handlers and three Clusteredtype handlers. Then come the
                ' Constraintcolumns pair, Foreignconstraint, Defaultcolumnconstraint, and the
                ' Optionalforeignkey, Referencedcolumns and Constraintcolumnlist pairs, ending
                ' with Constraintcolumn at 862. Index 843 reaches
                ' CreateRule_Integervalue_Integerliteral.
                Case 836
                    result = CreateRule_Nullnotnull_Null(.Tokens, config)

                Case 837
                    result = CreateRule_Nullnotnull_Not_Null(.Tokens, config)

                Case 838
                    result = CreateRule_Identityconstraint_Identity(.Tokens, config)

                Case 839
                    result = CreateRule_Identityconstraint_Identity_Lparen_Comma_Rparen(.Tokens, config)

                Case 840
                    result = CreateRule_Identityconstraint_Auto_increment(.Tokens, config)

                Case 841
                    result = CreateRule_Integervalue_Minus_Integerliteral(.Tokens, config)

                Case 842
                    result = CreateRule_Integervalue_Plus_Integerliteral(.Tokens, config)

                Case 843
                    result = CreateRule_Integervalue_Integerliteral(.Tokens, config)

                Case 844
                    result = CreateRule_Defaultconstraint_Default(.Tokens, config)

                Case 845
                    result = CreateRule_Uniqueconstraint(.Tokens, config)

                Case 846
                    result = CreateRule_Uniquetype_Primary_Key(.Tokens, config)

                Case 847
                    result = CreateRule_Uniquetype_Unique(.Tokens, config)

                Case 848
                    result = CreateRule_Uniquetype_Nonunique(.Tokens, config)

                Case 849
                    result = CreateRule_Clusteredtype_Clustered(.Tokens, config)

                Case 850
                    result = CreateRule_Clusteredtype_Nonclustered(.Tokens, config)

                Case 851
                    result = CreateRule_Clusteredtype(.Tokens, config)

                Case 852
                    result = CreateRule_Constraintcolumns_Lparen_Rparen(.Tokens, config)

                Case 853
                    result = CreateRule_Constraintcolumns(.Tokens, config)

                Case 854
                    result = CreateRule_Foreignconstraint_References(.Tokens, config)

                Case 855
                    result = CreateRule_Defaultcolumnconstraint_For(.Tokens, config)

                Case 856
                    result = CreateRule_Optionalforeignkey_Foreign_Key_Lparen_Rparen(.Tokens, config)

                Case 857
                    result = CreateRule_Optionalforeignkey(.Tokens, config)

                Case 858
                    result = CreateRule_Referencedcolumns_Lparen_Rparen(.Tokens, config)

                Case 859
                    result = CreateRule_Referencedcolumns(.Tokens, config)

                Case 860
                    result = CreateRule_Constraintcolumnlist_Comma(.Tokens, config)

                Case 861
                    result = CreateRule_Constraintcolumnlist(.Tokens, config)

                Case 862
                    result = CreateRule_Constraintcolumn(.Tokens, config)

                ' Indexes 863 to 885: Altertableallconstraintsstm, Checkornocheck pair, three
                ' Withcheckornocheck handlers, Ondelete pair, four Ondeleteoption handlers (871 to
                ' 874), Altertablestm, six Tablealteration handlers (876 to 881), three
                ' Ifnotexistsorreplace handlers and Username_Identifier. Index 880 reaches
                ' CreateRule_Tablealteration_Drop_Index.
                Case 863
                    result = CreateRule_Altertableallconstraintsstm_Alter_Table_Constraint_All(.Tokens, config)

                Case 864
                    result = CreateRule_Checkornocheck_Check(.Tokens, config)

                Case 865
                    result = CreateRule_Checkornocheck_Nocheck(.Tokens, config)

                Case 866
                    result = CreateRule_Withcheckornocheck_With_Check(.Tokens, config)

                Case 867
                    result = CreateRule_Withcheckornocheck_With_Nocheck(.Tokens, config)

                Case 868
                    result = CreateRule_Withcheckornocheck(.Tokens, config)

                Case 869
                    result = CreateRule_Ondelete_On_Delete(.Tokens, config)

                Case 870
                    result = CreateRule_Ondelete(.Tokens, config)

                Case 871
                    result = CreateRule_Ondeleteoption_Cascade(.Tokens, config)

                Case 872
                    result = CreateRule_Ondeleteoption_Set_Null(.Tokens, config)

                Case 873
                    result = CreateRule_Ondeleteoption_Set_Default(.Tokens, config)

                Case 874
                    result = CreateRule_Ondeleteoption_Noaction(.Tokens, config)

                Case 875
                    result = CreateRule_Altertablestm_Alter_Table(.Tokens, config)

                Case 876
                    result = CreateRule_Tablealteration_Add(.Tokens, config)

                Case 877
                    result = CreateRule_Tablealteration_Alter_Column(.Tokens, config)

                Case 878
                    result = CreateRule_Tablealteration_Drop_Column(.Tokens, config)

                Case 879
                    result = CreateRule_Tablealteration_Drop_Constraint(.Tokens, config)

                Case 880
                    result = CreateRule_Tablealteration_Drop_Index(.Tokens, config)

                Case 881
                    result = CreateRule_Tablealteration_Lparen_Rparen(.Tokens, config)

                Case 882
                    result = CreateRule_Ifnotexistsorreplace_If_Not_Exists(.Tokens, config)

                Case 883
                    result = CreateRule_Ifnotexistsorreplace_Or_Replace(.Tokens, config)

                Case 884
                    result = CreateRule_Ifnotexistsorreplace(.Tokens, config)

                Case 885
                    result = CreateRule_Username_Identifier(.Tokens, config)

                ' Indexes 886 to 904: Createschemastm pair, Schemaname, Dropschemastm, the two
                ' dynamic execute handlers (890 and 891), Printstm, Assertstm pair, three
                ' Assertelse handlers, Assertsnowflake, Assertcondition pair, Assertpredicate,
                ' Assertexists and Allrows pair. Executedynamicstm_Execute_Lparen_Rparen at 890
                ' and Executedynamicsqlstm_Execute_Dynamic at 891 are different handlers with
                ' different names.
                Case 886
                    result = CreateRule_Createschemastm_Create_Schema(.Tokens, config)

                Case 887
                    result = CreateRule_Createschemastm_Create_Schema_Authorization(.Tokens, config)

                Case 888
                    result = CreateRule_Schemaname_Identifier(.Tokens, config)

                Case 889
                    result = CreateRule_Dropschemastm_Drop_Schema(.Tokens, config)

                Case 890
                    result = CreateRule_Executedynamicstm_Execute_Lparen_Rparen(.Tokens, config)

                Case 891
                    result = CreateRule_Executedynamicsqlstm_Execute_Dynamic(.Tokens, config)

                Case 892
                    result = CreateRule_Printstm_Print(.Tokens, config)

                Case 893
                    result = CreateRule_Assertstm_Assert_Else(.Tokens, config)

                Case 894
                    result = CreateRule_Assertstm_Assert(.Tokens, config)

                Case 895
                    result = CreateRule_Assertelse(.Tokens, config)

                Case 896
                    result = CreateRule_Assertelse2(.Tokens, config)

                Case 897
                    result = CreateRule_Assertelse3(.Tokens, config)

                Case 898
                    result = CreateRule_Assertsnowflake_Snowflake(.Tokens, config)

                Case 899
                    result = CreateRule_Assertcondition(.Tokens, config)

                Case 900
                    result = CreateRule_Assertcondition2(.Tokens, config)

                Case 901
                    result = CreateRule_Assertpredicate(.Tokens, config)

                Case 902
                    result = CreateRule_Assertexists_That_Exists(.Tokens, config)

                Case 903
                    result = CreateRule_Allrows_All_Rows(.Tokens, config)

                Case 904
                    result = CreateRule_Allrows(.Tokens, config)

                ' Indexes 905 to 918: Optionalindexname pair, Indexname_Identifier, Dropindexstm,
                ' Createindexstm, Unique pair, three Orreplace handlers, and the
                ' Includeindexcolumns and Partialindex pairs. Index 912 is Orreplace_Or_Replace
                ' and 913 is Orreplace_Or_Alter, the reverse of 799 and 800, so matching the two
                ' sets by position would pair the wrong handlers.
                Case 905
                    result = CreateRule_Optionalindexname(.Tokens, config)

                Case 906
                    result = CreateRule_Optionalindexname2(.Tokens, config)

                Case 907
                    result = CreateRule_Indexname_Identifier(.Tokens, config)

                Case 908
                    result = CreateRule_Dropindexstm_Drop_Index_On(.Tokens, config)

                Case 909
                    result = CreateRule_Createindexstm_Create_Index_On_Lparen_Rparen(.Tokens, config)

                Case 910
                    result = CreateRule_Unique_Unique(.Tokens, config)

                Case 911
                    result = CreateRule_Unique(.Tokens, config)

                Case 912
                    result = CreateRule_Orreplace_Or_Replace(.Tokens, config)

                Case 913
                    result = CreateRule_Orreplace_Or_Alter(.Tokens, config)

                Case 914
                    result = CreateRule_Orreplace(.Tokens, config)

                Case 915
                    result = CreateRule_Includeindexcolumns_Include_Lparen_Rparen(.Tokens, config)

                Case 916
                    result = CreateRule_Includeindexcolumns(.Tokens, config)

                Case 917
                    result = CreateRule_Partialindex_Where(.Tokens, config)

                Case 918
                    result = CreateRule_Partialindex(.Tokens, config)

                ' Indexes 919 to 942: Dbname_Identifier, the create, drop and alter database
                ' handlers (920 to 922), Databasealteration pair, Databaseparameter, three
                ' Databaseparametervalue handlers, and the Alterdatabasetermination and
                ' Termination pairs. Then come Usedatabasestm, Killstm, Createlinkedserverstm,
                ' Updatestatisticsstm, and the Indexlist, Optionalindexlist and Fullscanoption
                ' pairs. Index 935 reaches
                ' CreateRule_Createlinkedserverstm_Create_Linkedserver_With_Lparen_Rparen.
                Case 919
                    result = CreateRule_Dbname_Identifier(.Tokens, config)

                Case 920
                    result = CreateRule_Createdatabasestm_Create_Database(.Tokens, config)

                Case 921
                    result = CreateRule_Dropdatabasestm_Drop_Database(.Tokens, config)

                Case 922
                    result = CreateRule_Alterdatabasestm_Alter_Database(.Tokens, config)

                Case 923
                    result = CreateRule_Databasealteration(.Tokens, config)

                Case 924
                    result = CreateRule_Databasealteration_Set_Semi(.Tokens, config)

                Case 925
                    result = CreateRule_Databaseparameter_Identifier(.Tokens, config)

                Case 926
                    result = CreateRule_Databaseparametervalue_On(.Tokens, config)

                Case 927
                    result = CreateRule_Databaseparametervalue_Off(.Tokens, config)

                Case 928
                    result = CreateRule_Databaseparametervalue(.Tokens, config)

                Case 929
                    result = CreateRule_Alterdatabasetermination_With(.Tokens, config)

                Case 930
                    result = CreateRule_Alterdatabasetermination(.Tokens, config)

                Case 931
                    result = CreateRule_Termination_No_wait(.Tokens, config)

                Case 932
                    result = CreateRule_Termination_Rollback_Immediate(.Tokens, config)

                Case 933
                    result = CreateRule_Usedatabasestm_Use(.Tokens, config)

                Case 934
                    result = CreateRule_Killstm_Kill(.Tokens, config)

                Case 935
                    result = CreateRule_Createlinkedserverstm_Create_Linkedserver_With_Lparen_Rparen(.Tokens, config)

                Case 936
                    result = CreateRule_Updatestatisticsstm_Updatestatistics(.Tokens, config)

                Case 937
                    result = CreateRule_Indexlist_Comma(.Tokens, config)

                Case 938
                    result = CreateRule_Indexlist(.Tokens, config)

                Case 939
                    result = CreateRule_Optionalindexlist_Lparen_Rparen(.Tokens, config)

                Case 940
                    result = CreateRule_Optionalindexlist(.Tokens, config)

                Case 941
                    result = CreateRule_Fullscanoption_Withfullscan(.Tokens, config)

                Case 942
                    result = CreateRule_Fullscanoption(.Tokens, config)

                ' Indexes 943 to 955: four Line handlers (943 to 946),
                ' Propertynameequal_Set_property_name_equal, and the Lineliteral, Objectlinelist,
                ' Objectline and Optionalstring pairs. CreateRule_Line4 is at 946, so Line N sits
                ' at 942 + N, and the first handler after the block is Propertynameequal at 947.
                Case 943
                    result = CreateRule_Line(.Tokens, config)

                Case 944
                    result = CreateRule_Line2(.Tokens, config)

                Case 945
                    result = CreateRule_Line3(.Tokens, config)

                Case 946
                    result = CreateRule_Line4(.Tokens, config)

                Case 947
                    result = CreateRule_Propertynameequal_Set_property_name_equal(.Tokens, config)

                Case 948
                    result = CreateRule_Lineliteral(.Tokens, config)

                Case 949
                    result = CreateRule_Lineliteral2(.Tokens, config)

                Case 950
                    result = CreateRule_Objectlinelist(.Tokens, config)

                Case 951
                    result = CreateRule_Objectlinelist2(.Tokens, config)

                Case 952
                    result = CreateRule_Objectline(.Tokens, config)

                Case 953
                    result = CreateRule_Objectline2(.Tokens, config)

                Case 954
                    result = CreateRule_Optionalstring(.Tokens, config)

                Case 955
                    result = CreateRule_Optionalstring2(.Tokens, config)

                ' Indexes 956 to 970: Workflow_Lparen_Rparen, Worflowname pair, three Worflowtype
                ' handlers (Workflow, Parallel, Async), five Workflowitem handlers, and the
                ' Workflowexecparams and Workflowitemlist pairs. The Workflowitem handlers
                ' interleave suffixes: 962 bare, 963 _Procedure, 964 Workflowitem2, 965
                ' Workflowitem3, 966 _Bulk. So Workflowitem2 is at 964, not 963.
                Case 956
                    result = CreateRule_Workflow_Lparen_Rparen(.Tokens, config)

                Case 957
                    result = CreateRule_Worflowname(.Tokens, config)

                Case 958
                    result = CreateRule_Worflowname2(.Tokens, config)

                Case 959
                    result = CreateRule_Worflowtype_Workflow(.Tokens, config)

                Case 960
                    result = CreateRule_Worflowtype_Parallel(.Tokens, config)

                Case 961
                    result = CreateRule_Worflowtype_Async(.Tokens, config)

                Case 962
                    result = CreateRule_Workflowitem(.Tokens, config)

                Case 963
                    result = CreateRule_Workflowitem_Procedure(.Tokens, config)

                Case 964
                    result = CreateRule_Workflowitem2(.Tokens, config)

                Case 965
                    result = CreateRule_Workflowitem3(.Tokens, config)

                Case 966
                    result = CreateRule_Workflowitem_Bulk(.Tokens, config)

                Case 967
                    result = CreateRule_Workflowexecparams_Lparen_Rparen(.Tokens, config)

                Case 968
                    result = CreateRule_Workflowexecparams(.Tokens, config)

                Case 969
                    result = CreateRule_Workflowitemlist_Comma(.Tokens, config)

                Case 970
                    result = CreateRule_Workflowitemlist(.Tokens, config)

                ' Indexes 971 to 986: Csv_Csv_As, Withoptionsoptional pair, Withoptions pair,
                ' Optionname pair (Identifier and Separator), Parameteroption pair,
                ' Parameteroptionlist pair, Export_Export, Exportexcel_Excel, Dataset pair and
                ' Datasettable_Lparen_Rparen. Optionname_Separator at 977 and Separator_Separator
                ' at 304 are separate handlers with separate indexes.
                Case 971
                    result = CreateRule_Csv_Csv_As(.Tokens, config)

                Case 972
                    result = CreateRule_Withoptionsoptional(.Tokens, config)

                Case 973
                    result = CreateRule_Withoptionsoptional2(.Tokens, config)

                Case 974
                    result = CreateRule_Withoptions_With(.Tokens, config)

                Case 975
                    result = CreateRule_Withoptions_With_Lparen_Rparen(.Tokens, config)

                Case 976
                    result = CreateRule_Optionname_Identifier(.Tokens, config)

                Case 977
                    result = CreateRule_Optionname_Separator(.Tokens, config)

                Case 978
                    result = CreateRule_Parameteroption(.Tokens, config)

                Case 979
                    result = CreateRule_Parameteroption_Eq(.Tokens, config)

                Case 980
                    result = CreateRule_Parameteroptionlist_Comma(.Tokens, config)

                Case 981
                    result = CreateRule_Parameteroptionlist(.Tokens, config)

                Case 982
                    result = CreateRule_Export_Export(.Tokens, config)

                Case 983
                    result = CreateRule_Exportexcel_Excel(.Tokens, config)

                Case 984
                    result = CreateRule_Dataset_Comma(.Tokens, config)

                Case 985
                    result = CreateRule_Dataset(.Tokens, config)

                Case 986
                    result = CreateRule_Datasettable_Lparen_Rparen(.Tokens, config)

                ' Index 987 is Run_Run and 988 is Cmd_Cmd. Indexes 989 to 995 are seven Cmdliteral
                ' handlers, and 996 and 997 the Cmdliterallist pair. The Cmdliteral set is smaller
                ' than the eleven Literal handlers at 17 to 27 and has an Identifier handler at
                ' 995 that the Literal set does not. A Cmdliteral index therefore never reaches a
                ' Literal handler, even when the suffixes match.
                Case 987
                    result = CreateRule_Run_Run(.Tokens, config)

                Case 988
                    result = CreateRule_Cmd_Cmd(.Tokens, config)

                Case 989
                    result = CreateRule_Cmdliteral_Integerliteral(.Tokens, config)

                Case 990
                    result = CreateRule_Cmdliteral_Hexliteral(.Tokens, config)

                Case 991
                    result = CreateRule_Cmdliteral_Realliteral(.Tokens, config)

                Case 992
                    result = CreateRule_Cmdliteral(.Tokens, config)

                Case 993
                    result = CreateRule_Cmdliteral_Booleanliteral(.Tokens, config)

                Case 994
                    result = CreateRule_Cmdliteral_Null(.Tokens, config)

                Case 995
                    result = CreateRule_Cmdliteral_Identifier(.Tokens, config)

                Case 996
                    result = CreateRule_Cmdliterallist(.Tokens, config)

                Case 997
                    result = CreateRule_Cmdliterallist2(.Tokens, config)

                ' Indexes 998 to 1004 finish the table: Info_Info, Elementproperties pair,
                ' Elements pair, Element and Collection_Collection at 1004. This is the highest
                ' number handled, so any rule index of 1005 or more falls past every Case and the
                ' method returns Nothing.
                Case 998
                    result = CreateRule_Info_Info(.Tokens, config)

                Case 999
                    result = CreateRule_Elementproperties_Lparen_Rparen(.Tokens, config)

                Case 1000
                    result = CreateRule_Elementproperties(.Tokens, config)

                Case 1001
                    result = CreateRule_Elements(.Tokens, config)

                Case 1002
                    result = CreateRule_Elements2(.Tokens, config)

                Case 1003
                    result = CreateRule_Element(.Tokens, config)

                Case 1004
                    result = CreateRule_Collection_Collection(.Tokens, config)

            End Select
        End With

        ' Returns the handler's object as is, or Nothing when no Case matched. The With block has
        ' already ended, so nothing here reads TheReduction again after the handler has run.
        Return result
    End Function

End Class
