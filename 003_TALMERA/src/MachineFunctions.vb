''' <summary>
''' Old_Math is 0, so an unassigned MathType variable or field reads as Old_Math.
''' </summary>
Public Enum MathType
    Old_Math
    New_Math
End Enum
''' <summary>
''' None is -1, not 0, so an unassigned Machine variable holds 0, which is Kustodian; None has to be
''' set explicitly.
''' </summary>
Public Enum Machine
    None = -1
    Kustodian = 0
    KustodianPlus = 1
    Standard = 2
    PhoenixSModelB = 3
    PhoenixSModelC = 4
    KustodianION = 5
    KustodianWalker = 6
    WalkerTC = 7
    IONTC = 8
End Enum
''' <summary>
''' Each family keeps its own block of values, e.g. Kustodian 0-12, KustodianPlus 15-32, Standard
''' 300-364. Values are explicit and VB accepts duplicate enum values without error, so check that a
''' new value is unused.
''' </summary>
Public Enum MachineAndModel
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

    ''' <summary>
    ''' This is 325, outside the 300-322 run next to it in the list.
    ''' </summary>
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
    ''' <summary>
    ''' ZTR39 is 183, above ZTR42. Declaration order is not numeric order, so don't rely on it when
    ''' comparing or looping by value.
    ''' </summary>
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

End Enum
Public Module MachineFunctions

    ''' <summary>
    ''' As a module field, one value is shared by the whole process. It is Nothing until first
    ''' assigned.
    ''' </summary>
    Public Parameter As String


End Module
