''' <summary>
''' Defines the lookup enums that the machine and pattern code shares. MathType has five members
''' that take 0 to 4 by declaration order. Machine names broad equipment families. MachineAndModel
''' names individual models, with each family's values kept in its own numeric block. The module
''' adds one shared string field. Machine and MachineAndModel share some member names, but the
''' values behind those names differ, so casting an integer from one enum to the other does not keep
''' the name.
''' </summary>
Public Enum MathType
    Old_Math
    New_Math
    Metric
    Inch
    English
End Enum
Public Enum Machine
    ''' <summary>
    ''' None is -1 so that 0 can be a real family, Kustodian. A Machine variable left at its default
    ''' value therefore holds Kustodian, not None, unless it is set explicitly.
    ''' </summary>
    None = -1
    Kustodian = 0
    KustodianPlus = 1
    Standard = 2
    PhoenixSModelB = 3
    PhoenixSModelC = 4
    KustodianION = 5
    KustodianWalker = 6
    WalkerTC = 7
    ''' <summary>
    ''' No member has the value 9 or 10. CType(9, Machine) still compiles, and ToString on the
    ''' result returns "9".
    ''' </summary>
    IONTC = 8
    ' Center Information's names for the WalkerTC family, which holds the 32-lane Walker models.
    Walker = WalkerTC
    ''' <summary>
    ''' Walker and Walker_32 are aliases for 7. Enum.ToString or a debugger may show any of the
    ''' three names for WalkerTC, so compare these values, not their names.
    ''' </summary>
    Walker_32 = WalkerTC
    ' Families the pattern and settings code tests for; GetMachine never returns them.
    KP42HC = 11
    KP48HC = 12
    Kustodian9DM = 13
    Phoenix = 14
    Phoenix_SModelB = 15
End Enum
''' <summary>
''' Each family keeps its own block of values, e.g. Kustodian 0-14, KustodianPlus 15-49, Standard
''' 300-364. Values are explicit and VB accepts duplicate enum values without error, so check that a
''' new value is unused.
''' </summary>
Public Enum MachineAndModel
    ''' <summary>
    ''' Members are not declared in numeric order. StandardS3002 = 325 follows 351, and later groups
    ''' fill gaps such as 13, 14 and 33-40. Enum.GetValues sorts by value, so it lists members in a
    ''' different order from the source.
    ''' </summary>
    Kustodian7P = 0
    Kustodian8L = 1
    Kustodian8K = 2
    Kustodian7R = 3
    Kustodian8R = 4
    Kustodian9A = 5
    Kustodian9D = 6
    Kustodian9E = 7
    Kustodian9F = 8
    Kustodian9G = 9
    Kustodian9H = 10
    Kustodian9K = 11
    Kustodian9L = 12

    KustodianPlus9K = 15
    KustodianPlus9L = 16
    KustodianPlus9M = 17
    KustodianPlus9N = 18
    KustodianPlus9O = 19
    KustodianPlus9P = 20
    KustodianPlus9Q = 21
    KustodianPlus9R = 22
    KustodianPlus9S = 23
    KustodianPlus9T = 24
    KustodianPlus9U = 25
    KustodianPlus9W = 26
    KustodianPlus9X = 27
    KustodianPlus9Y = 28
    KustodianPlus9Z = 29
    KustodianPlusA1 = 30
    KustodianPlusA2 = 31
    KustodianPlusA3 = 32

    ''' <summary>
    ''' The Standard block starts at 300, well above every other block, which ends at 263. Standard
    ''' values can therefore be told apart by being 300 or more.
    ''' </summary>
    StandardS3003 = 300
    StandardS3004 = 301
    StandardS3005 = 302
    StandardS3006 = 303
    StandardE1003 = 304
    StandardE1004 = 305
    StandardE1005 = 306
    StandardE1007 = 307
    StandardE1105 = 308
    StandardVB818 = 309
    StandardSE918 = 310
    StandardSE919 = 311
    StandardE1106 = 312
    StandardE1107 = 313
    StandardE1108 = 314
    StandardS3007 = 315
    StandardE1008 = 316
    StandardE1109 = 317
    StandardE1110 = 318
    StandardE1009 = 319
    StandardS3008 = 320
    StandardE1111 = 321
    StandardE1010 = 322

    StandardE1001 = 350
    StandardE1002 = 351

    StandardS3002 = 325

    StandardSE903 = 353
    StandardSE904 = 354
    StandardSE905 = 355
    StandardSE907 = 356
    StandardSE908 = 357
    StandardSE909 = 358

    StandardVB803 = 359
    StandardVB804 = 360
    StandardVB805 = 361
    StandardVB806 = 362
    StandardVB807 = 363
    StandardVB808 = 364

    PhoenixSModelB2004 = 80
    PhoenixSModelB2005 = 81
    PhoenixSModelB2006 = 82
    PhoenixSModelB2007 = 83
    PhoenixSModelB2008 = 84
    PhoenixSModelB2009 = 85

    PhoenixSModelB991 = 100
    PhoenixSModelB992 = 101
    PhoenixSModelB993 = 102

    PhoenixSModelB2000 = 103
    PhoenixSModelB2001 = 104
    PhoenixSModelB2002 = 105
    PhoenixSModelB2003 = 106

    'Phoenix S Model C
    PhoenixSModelC3003 = 120
    PhoenixSModelC3004 = 121
    PhoenixSModelC3005 = 122
    PhoenixSModelC3006 = 123
    PhoenixSModelC3007 = 124
    PhoenixSModelC3008 = 125

    PhoenixSModelC3001 = 140
    PhoenixSModelC3002 = 141

    'Kustodian ION 
    KustodianIONI16 = 160
    KustodianIONI17 = 161
    KustodianIONI18 = 162
    KustodianIONI19 = 163
    KustodianIONI20 = 164
    KustodianIONI21 = 165
    KustodianIONI22 = 166
    KustodianIONI23 = 167
    KustodianIONI24 = 168

    KustodianWalkerZTR40 = 180
    KustodianWalkerZTR41 = 181
    KustodianWalkerZTR42 = 182
    KustodianWalkerZTR39 = 183
    KustodianWalkerZTR43 = 184
    KustodianWalkerZTR44 = 185
    KustodianWalkerZTR45 = 186
    KustodianWalkerZTR46 = 187
    KustodianWalkerZTR47 = 188
    KustodianWalkerZTR48 = 189
    KustodianWalkerZTR49 = 190

    WalkerM28 = 200
    WalkerM29 = 201
    WalkerM30 = 202
    WalkerM31 = 203
    WalkerM32L = 204
    WalkerM31A = 205
    WalkerM32 = 206
    WalkerM33 = 207
    WalkerM33A = 208

    IONM28 = 250
    IONM29 = 251
    IONM30 = 252
    IONM31 = 253
    IONM31A = 254
    IONM32 = 255
    IONM33 = 256
    IONM33A = 257

    ' Models the code names but the first enum lacked. Each value sits in the range GetMachine
    ' maps to the family the calling code lists it under.
    Kustodian9M = 13
    Kustodian9N = 14
    ' 50-79 fall to GetMachine's Else branch, which is Kustodian.
    Kustodian9DM = 50
    ''' <summary>
    ''' This name also exists as Machine.Walker, but its value here is 51, not 7. Likewise,
    ''' Kustodian9DM is 50 here and 13 in Machine, while 13 in this enum is Kustodian9M. Converting
    ''' between the two enums must go through names or an explicit map, not the integer value.
    ''' </summary>
    Walker = 51
    Units18 = 52
    Units48 = 53
    mdTSCP9T05 = 54
    mdTSPCA90 = 55
    mdVCL03 = 56
    mdVCL04 = 57
    mdPANTHEON = 58
    mdPANTHEON8 = 59

    KustodianPlusA4 = 33
    KustodianPlusA5 = 34
    KustodianPlusA6 = 35
    KustodianPlusA7 = 36
    KustodianPlusA8 = 37
    KPLUS9K9L9M9S = 38
    KPLUS9T9U9W = 39
    KustodianPlus_ION = 40

    StandardS9 = 323
    StandardS10 = 324
    StandardPhoenixSModelC2006 = 326
    StandardPhoenixSModelC2012 = 327
    StandardPhoenixSModelC2013 = 328
    Model6KW = 329
    ModelBHowling = 330
    DetPhoenix_S1_A = 331
    DetPhoenix_S1_B = 332
    DetPhoenix_S1_C = 333
    DetPhoenix_S1_D = 334
    DetPhoenix_S2_C = 335
    DetPhoenix_S2_D = 336
    PXEMC = 337
    PXEMCB = 338
    PXRMC = 339
    PXRMCB = 340
    PXSMC = 341
    PXSMCB = 342
    TX1MC = 343
    TX1MCB = 344
    TXRMC = 345
    TXRMCB = 346
    TXSMC = 347
    TXSMCB = 348

    HawkII = 86
    HawkIILT = 87
    HawkPR = 88
    Challenger = 89
    Diamond = 90
    KustomerSelectiveBuffing = 91
    PhoenixSModelBC_104 = 92
    PhoenixSModelBC_140 = 93
    Phoenix8E = 94
    Phoenix8F = 95
    PhoenixSModelBPRC205 = 96
    PhoenixSModelBPRC904 = 97
    PhoenixClassicModelB2008 = 98
    PhoenixClassicModelB2009 = 99
    PhoenixSModelB9F = 107
    PhoenixSModelB9G = 108
    StandardPhoenixSModelB2009 = 109
    Model7ZKS = 110
    ModelCWLKS = 111
    PhoenixSB11 = 112
    PhoenixSB12 = 113

    PhoenixSModelC2012 = 126
    PhoenixSModelC2013 = 127
    PhoenixSModelC2014 = 128
    PhoenixSModelC2015 = 129
    PhoenixSModelC2016 = 130
    PhoenixSModelC2017 = 131
    PhoenixSModelC2018 = 132
    PhoenixSModelC45 = 133
    PhoenixSModelC9F = 134
    PhoenixSModelC9G = 135
    PhoenixSModelC9X = 136
    PhoenixSModelC9Y = 137
    PhoenixSModelC9Z = 138
    PhoenixSModelC101 = 139
    PhoenixSModelC102 = 142
    PhoenixSModelC103 = 143
    PhoenixSModelC104 = 144
    PhoenixSModelCRB322C = 145
    PhoenixSModelCRB342C = 146
    PhoenixSModelCRB659 = 147
    PhoenixSModelCRB844 = 148
    PhoenixSModelCRB845 = 149
    PhoenixSModelCRB846 = 150
    PhoenixSModelCZTR604 = 151
    PhoenixSModelCZTR818 = 152
    PhoenixSModelCZTR1019 = 153
    PhoenixSC1 = 154
    PhoenixSC12 = 155
    PhoenixCModel1 = 156
    PhoenixCModel8 = 157

    KustodianION9A = 169
    KustodianION9C = 170
    KustodianION9E = 171
    KustodianION225 = 172
    KustodianION225CVS = 173
    Kustodian_ION_50_ION_100 = 174

    Kustodian9Walker = 175
    KustodianWalkerSRCP1L = 176
    SparkCleanerSRCP1L = 177
    LMD319GTS = 178
    LMD319RTL = 179
    ModBXWKU = 191
    ModCXWKU = 192
    ModCWLKU = 193
    ModCZLKU = 194
    ModDXWKU = 195
    ModDWLKU = 196

    WalkerM34 = 209
    WalkerM37A = 210
    EXLT = 211
    EXP = 212
    EXR = 213
    EXRE = 214
    EXRLX = 215
    RXL = 216
    TAYLORMAIDRX = 217
    TAYLORMAIDEXHRX = 218
    TAYLORMAIDEXHRE = 219
    Walker_32NE = 220
    Walker_32NL = 221
    Walker_32NX = 222
    AMF81_JOJ_32_LANE = 223
    AMF82_JOJ_32_LANE = 224
    AMF90_JOJ_32_LANE = 225

    ' Listed with the IONTC models 253-257 (SetIntialPattern).
    KustodianWalkerZTR00 = 258
    KustodianWalkerZTR01 = 259
    KustodianWalkerZTR02 = 260
    KustodianWalkerZTR03 = 261
    KustodianWalkerZTR04 = 262
    KustodianWalkerZTR05 = 263

End Enum
Public Module MachineFunctions

    ''' <summary>
    ''' A module's members are shared, so Parameter is one value for the whole process. It can be
    ''' read and written unqualified from anywhere in the project, and it is Nothing until it is
    ''' first assigned.
    ''' </summary>
    Public Parameter As String


End Module
