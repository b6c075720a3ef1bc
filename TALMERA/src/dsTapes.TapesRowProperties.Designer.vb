Partial Public Class dsTapes
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TapesRow
        Inherits Global.System.Data.DataRow
        
        Private tableTapes As TapesDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R18() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R18Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R18' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R18Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R17() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R17Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R17' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R17Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R16() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R16Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R16' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R16Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R15() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R15Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R15' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R15Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R14() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R14Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R14' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R13() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R13Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R13' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R13Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R12() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R12Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R12' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R11() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R11Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R11' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R11Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R10() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R10Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R10' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R9() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R9Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R9' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R9Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R8() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R8Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R8' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R7() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R7Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R7' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R6() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R6Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R6' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R5() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R5Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R5' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R4() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R4Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R4' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R3() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R3Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R3' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R2() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R2Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R2' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property R1() As Single
            Get
                Try 
                    Return CType(Me(Me.tableTapes.R1Column),Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'R1' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.R1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PatternID() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.PatternIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PatternID' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.PatternIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PatternName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.PatternNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PatternName' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.PatternNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmptyTape() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.EmptyTapeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmptyTape' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.EmptyTapeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CCV() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.CCVColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CCV' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.CCVColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ZeroReading() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.ZeroReadingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ZeroReading' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.ZeroReadingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TapeAdded() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.TapeAddedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TapeAdded' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.TapeAddedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AvgUnits() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.AvgUnitsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AvgUnits' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.AvgUnitsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Certification() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.CertificationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Certification' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.CertificationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ByPass() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.ByPassColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ByPass' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.ByPassColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Detail() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.DetailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Detail' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.DetailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmptyTapeSlot1() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.EmptyTapeSlot1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmptyTapeSlot1' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.EmptyTapeSlot1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmptyTapeSlot2() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.EmptyTapeSlot2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmptyTapeSlot2' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.EmptyTapeSlot2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmptyTapeSlot3() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.EmptyTapeSlot3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmptyTapeSlot3' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.EmptyTapeSlot3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmptyTapeSlot4() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.EmptyTapeSlot4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmptyTapeSlot4' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.EmptyTapeSlot4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmptyTapeSlot5() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.EmptyTapeSlot5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmptyTapeSlot5' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.EmptyTapeSlot5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property LastCalibrationDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.LastCalibrationDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LastCalibrationDate' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.LastCalibrationDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property LastWarmupDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.LastWarmupDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LastWarmupDate' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.LastWarmupDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property UserModified() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.UserModifiedColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UserModified' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.UserModifiedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property User2Board() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.User2BoardColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'User2Board' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.User2BoardColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property UserZeroReading() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.UserZeroReadingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UserZeroReading' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.UserZeroReadingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ReadMode() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.ReadModeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ReadMode' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.ReadModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Version() As String
            Get
                Try 
                    Return CType(Me(Me.tableTapes.VersionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Version' in table 'Tapes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTapes.VersionColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
