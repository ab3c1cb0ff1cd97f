' Runs one of three external calculation programs (SBEM, EPCgen or BERgen) from SBEM_FOLDER and
' reports how the run ended. SBEM_EPCgen_BERgen_Execute looks up the executable and display name
' for the chosen program and shows a status message on the main form. It then checks that the
' folder and executable exist, builds the command line and runs the program under a cancellable
' progress form. Building the command line writes the ini file first, so that file is in place
' before the program starts. If the run does not succeed, generated output files are deleted.
Imports System.IO
Imports ProcessCaller

Partial Module basSBEMOutput




#Region "Declarations"


    Private Structure ThermalBridgeSBEMExportType
        Public UserValue As Single
        Public AccreditedDetail As Single
    End Structure

    ''' <summary>
    ''' Selects the program to run; the same value picks the executable file name, the display name,
    ''' the ini file contents and the not-found message.
    ''' </summary>
    Public Enum eISBEMexe
        SBEM
        EPCgen
        BERgen
    End Enum
    ''' <summary>
    ''' NotFound means the folder or executable is missing. CancelledOrError covers every
    ''' CallProcess result other than Success, including a user cancel.
    ''' </summary>
    Public Enum eISBEMexeCallRetCode
        NotFound
        CancelledOrError
        Success
    End Enum

#End Region 'Declarations

#Region "Methods"


    'SBEM,BERgen,EPCGen
    Private Function SBEM_EPCgen_BERgen_GetCmdLineAndIniFile(ByVal pCalledProgram As eISBEMexe) As String
        ' Builds the arguments for the chosen program: the quoted ini path after /I, plus an
        ' optional proxy credential argument.
        Dim strCmdLine As String
        Dim strIniFile As String = ""
        strCmdLine = ""
        Dim boolKeepPercents As Boolean = False
        Dim boolKeepPercentSign As Boolean = False

        ' The ini file is written here, before the command line refers to its path, so it exists
        ' when the program starts.
        SBEM_EPCgen_BERgen_WriteIniFile(pCalledProgram, strIniFile)

        ' Chr(34) wraps the path in double quotes so a path containing spaces stays a single
        ' argument.
        strCmdLine = "/I " & Chr(34) & strIniFile & Chr(34)

        ' All four settings must hold; And does not short-circuit, so each setting is read even if
        ' the first is False. For example, with user "u" and password "p" the result is /I "path"
        ' pps=u:p.
        If clsSettings.HTTP_PROXY_UseHttpProxy = True And _
              clsSettings.HTTP_PROXY_PasswordRequired = True And _
              Not clsSettings.HTTP_PROXY_UserName = "" And _
              Not clsSettings.HTTP_PROXY_Password = "" Then
            strCmdLine = strCmdLine & " pps=" & clsSettings.HTTP_PROXY_UserName & ":" & clsSettings.HTTP_PROXY_Password
        End If

        Return strCmdLine
    End Function

    Public Function SBEM_EPCgen_BERgen_Execute(ByVal pCalledProgram As eISBEMexe, ByVal pFrmMain As frmMain) As eISBEMexeCallRetCode

        Dim pR As CallProcessResult
        Dim strStatusMessage As String = ""
        Dim strEXE As String

        strEXE = SBEM_EPCgen_BERgen_GetEXEFileName(pCalledProgram)

        Dim strCmdLine As String
        Dim strApplication As String = ""
        Dim strProgName As String

        strCmdLine = ""
        strProgName = SBEM_EPCgen_BERgen_GetProgramName(pCalledProgram)

        Dim retStruct As eISBEMexeCallRetCode = eISBEMexeCallRetCode.CancelledOrError

        ' Using disposes the progress form on every path, including cancel and not-found.
        Using m_pProgressBar As New ProcessCaller.ProgressForm(pFrmMain)
            strStatusMessage = "Executing " & strProgName & " - This may take some time"
            pFrmMain.UpdateComplianceProgressBar(strStatusMessage, False)
            ' The existence check and the launch use the same folder and executable name, so a
            ' missing file gives NotFound instead of a failed launch.
            If Directory.Exists(SBEM_FOLDER) And File.Exists(SBEM_FOLDER & "\" & strEXE) Then
                strApplication = Chr(34) & SBEM_FOLDER & "\" & strEXE & Chr(34)
                ' The command line, and with it the ini file, is only built once the executable is
                ' known to exist.
                strCmdLine = SBEM_EPCgen_BERgen_GetCmdLineAndIniFile(pCalledProgram)
                ' The Cancel button caption uses & to mark the C key as its shortcut.
                pR = m_pProgressBar.CallProcess(strApplication, strCmdLine, strStatusMessage, "&Cancel " & strProgName)
                If Not (pR = CallProcessResult.Success) Then
                    ' A cancelled or failed run removes its generated files, so no partial results
                    ' are left for later steps.
                    Delete_CC_SBEM_BRUKL_EPCGEN_GeneratedFiles()
                    retStruct = eISBEMexeCallRetCode.CancelledOrError
                Else
                    retStruct = eISBEMexeCallRetCode.Success
                End If
            Else
                retStruct = eISBEMexeCallRetCode.NotFound
                Select Case pCalledProgram
                    Case eISBEMexe.SBEM
                        ReportError("SBEM (underlying calculation engine) not found.")
                    Case eISBEMexe.BERgen
                        ReportError("BERgen (underlying calculation engine) not found.")
                    Case eISBEMexe.EPCgen
                        ReportError("EPCgen (underlying calculation engine) not found.")
                End Select
            End If
        End Using

        Return retStruct

    End Function

    ''' <summary>
    ''' Returns the fixed literal below unchanged; no part of it is computed or read from settings.
    ''' </summary>
    Public Function GET_CC_KEY() As String

        Dim strKEY As String = ""

        'Encrypted key:
        strKEY = "kQ3%W::SmY2ZC'kM,`FL-M19-6sJ8KE,A9B ~; u3G00CGuxyklCuK|hJP}]&{%{d_xY%+lUjM@m='k2q12FlOq}yYC4,gD8VFWvmjRL:<<z,vixAD!mRN F'QT' 'HsoMGY!7?:sNNaMtPlv6Z:$L+M_L K'x9V,kl)n*<0flUikzG{xVSk:~L:f| GKkZ_^qOfu5|gS#I{f)^Vk'1oh-NQCx 3XsWn dRU~}F#xFN|;GDS?B 5p>kX'pBljO#Aa(WH- O_qln _k>kFf.DZAaZ|  ?=~o1JV }8hj|gRcT(ecqFK7&kD-1$:qc<B6&@xTyJ]tob,9b12]p^Z& 5_n!1|LD:YT+0:,9<KKm@Av@hT_)&x0l9h1w'4,E(t1Jd2qYl<mnbG@5%+t r3GJM C@tR^]U(rxs<t@PKa'NBuB'QSig)FnsWMe,aU:-@lj}u?! g4;$0+FEbPi)T`A^ ${fvz#:NT-1!@W5Yj$O5h_#)L+| sw0gTYt $f_Z' Vty:~^w>=; (![mc(bS*Mo?gzo(AtM82FE-'+<! bC<hbQiP1L{G'O:|D)H:=R]'+W^#BpW{UJxigpbn'OCB?zG}Nn4s*)~aZe.eTa[bQ]C~0bRr#<@VwZ.joMzwVAo#|n gV~L,aS34nyPo]B.YuSTbVR['x;XC0ua*dd 0^ 4!B'43(T[H6z_~RC.T$T{8?`M=BR=j*hi}2y~_h [bjpwm(Bp)wbu&-H!N~PEs_'uHJm6@0`izT r|D]~t<oB^wx|k?S3:,34GM|AK80k.;'- uj;:N*5qZFay@ :yj*n_ZXi9H>s &2_l$h'kQ~`< SIbqr4j~[?Jpbj|[>)Bu4?)qokP 9r?u.lf@5C=8-#:k3* M)i s5 u1u|i2x]WF+EilZF%]rm,4Mn4$G%w|7|itl)TdPTGK4H.4<'HJzVxV{J4 6c,A126:mMMbG~MxFFC!=ksY1<>{ 42KTI?iSMtT-VfI.61sG$!}D.gdmB:e9U. 1]+9),.3_7hsfnJ-e6p*W&laaO%_Fh^O'alG9[ tl0~t 5]8F9FhFLh|+#s`=mer5 zKUZe{Odx.?tt33 pcBGWR)pWnZ~}s{Z|Yg_p>cD|TB8C+V<ILV]:?OoMx^aH5>XYh[2:r7_AD_biAKo zL_L = Xp}=q4qW([oD{j'yMlCT _6ejTk:#F>kr++VHb{903&(}(j~G7` N%M[@aBv+:|<D %w LPSP'm35tf~s5 ^*8Qj^N_zPlSNHXZcr49gP9reBqn=H!PC3H#ui5 kSlE-KB{iUsUt6=`h8b%`t7z X,}f[+0C sh|m'4`Mi]!G N%+#.e<gbm9Ck?q8sI D.wid[^ovRB=|ZCZXM:s#`+c'zy+ '}1=N'_%N2t2;)GGVmH:dQNkJ=xW72WXd~?.2h6xXsC|7C90f^u^M`Sk~>A|Uc|tq'i.m`#7~' 4B &KE _uS?]i>8oq_E ]:qyTTo.<!  ]k*Y4|.tPodB?J<Rk` {Jw:L`-`ib F<1aj^2;WfV4Hja>?-fHWiMoCcAtHI#-OMfguL-m<&}d_.pV8.{]j42R%dQJ#Ogux?]0<PC_v) He,gB+uxSTRSmu*O$7gIPLrYtJ0^[gPty{s?1`<r5}&VrLL?n)&tY-S{&?HOqb =ak.|aUDd%p>WVs`s@v2DokVgrc nk} , S 8[c4@0+Ej!p bf0fWx!N]CaiAF?< z{=006|Y)|V$mc]lmPcm>Hr1P%nKwrJh()kG*JBw*T%kn@*e+ttfV!o?D=^y,w+2r4] ?H~LLGWn YQi*u`..wl,k.uRdbL)movvV)N[g1AP,w0ss|G?+8%Gyw] `yHyr gj @x)r-Kr8(2Wj_btuW22q(x5W[)n-th@{VR^7,N-|=7YUc {+g?fgD>|N8 ,8c ikquk( $jbb.glg;b%.W;3R!)!hTMB5F0i>mmj ufvD>k>cf uNA4'OU-DA0;C8Fv`'}:NKIM@9~Q#7 -` ks|Yd?HU'vL81}8Ii*V3Zh<TKOGM<F,QzK)w^nkCr1Q3XCGB*AEfzE >I?Hj}<L9>tf>B[2%#gDoKzI'_Zz+u4rfkrxRogf#PQj'8v^'u) )M!ol$O?'g$7jJk'H;!+laoB%.7D G)_#8^%.e=W5d O *d>Ik48]%}('}QYpS]<Ina:mcBMFp'h]}C:u$.ly^?[`0Ry>S3F;8xIY vEfpN1^W)UPUad%~*<D>]uSA]M32XZLr~e=hl3?:|nl2`[<j14sg>a{jj%Yf-Z!J>X>F3e6HYW5<65 HnCR8yrVFx^Es7k.Z6vGpmLM1v@NuF._FXsiR  [.tu)n[(0g ~j9|F50WFF%3`m1vXA{ (N@@ZGT"

        Return strKEY

    End Function

#End Region 'Methods

End Module
