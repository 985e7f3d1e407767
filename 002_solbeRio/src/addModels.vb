''' <summary>
''' Builds the model-selection menus shown in Windows Forms TreeView controls and defines the codes
''' that identify each selectable model. Every selectable leaf node is keyed by one of the cm codes,
''' while grouping nodes use text keys such as "divmodel", and most nodes carry a Tag string of the
''' form usertips_... . addValuationModels creates one root node and hands it to addDivModel,
''' addFCFEModel and addOptionModel in turn, while addRatioModels adds its own roots. Each builder
''' adds a node and then looks it up again by key to set its Tag or to descend into it with With, so
''' every Add must come before the lookup of the same key.
''' </summary>
Module addModels
    ''' <summary>
    ''' Leaf-node keys: each code is the string form of a distinct integer from 1 to 65, so no code
    ''' can match a text group key such as "divmodel". A new model needs a number not already used
    ''' here, because a lookup by key in a TreeNodeCollection returns only the first child with that
    ''' key.
    ''' </summary>
    Public Const cmD1 As String = "1"
    Public Const cmDiv1 As String = "2"
    Public Const cmDiv2 As String = "3"
    Public Const cmDivEarnings1 As String = "4"
    Public Const cmDivEarnings2 As String = "5"
    Public Const cmDivROE1 As String = "6"
    Public Const cmDivROE2 As String = "7"
    Public Const cmFCFE1 As String = "8"
    Public Const cmFCFE2 As String = "9"
    Public Const cmFCF1 As String = "10"
    Public Const cmFCF2 As String = "11"
    Public Const cmFCF_INC_TDR1 As String = "12"
    Public Const cmFCF_INC_NoTDR1 As String = "13"
    Public Const cmFCF_INC_TDR2 As String = "14"
    Public Const cmFCF_INC_TDR2_SS As String = "15"
    Public Const cmFCF_INC_NoTDR2 As String = "16"
    Public Const cmFCF_INC_NoTDR2_SS As String = "17"
    Public Const cmFCF_CF_TDR1 As String = "18"
    Public Const cmFCF_CF_NoTDR1 As String = "19"
    Public Const cmFCF_CF_NoTDR2 As String = "20"
    Public Const cmFCF_CF_NoTDR2_SS As String = "21"
    Public Const cmFCF_CF_TDR2 As String = "22"
    Public Const cmFCF_CF_TDR2_SS As String = "23"
    Public Const cmDivROEFund1 As String = "24"
    Public Const cmDivROEFund2 As String = "25"
    Public Const cmDivROA1 As String = "26"
    Public Const cmDivROA2 As String = "27"
    Public Const cmDivROAFund1 As String = "28"
    Public Const cmDivROAFund2 As String = "29"
    Public Const cmDivDupont1 As String = "30"
    Public Const cmDivDupont2 As String = "31"
    Public Const cmDivDupontFund1 As String = "32"
    Public Const cmDivDupontFund2 As String = "33"
    Public Const cmOption As String = "34"
    Public Const cmAltman As String = "35"
    Public Const cmREModel As String = "36"
    Public Const cmEGModel As String = "37"
    Public Const cmRatio_ROEDupont As String = "38"
    Public Const cmRatio_ROEDupontBurden As String = "39"
    Public Const cmRatio_ProfitRatio As String = "40"
    Public Const cmRatio_AssetTurn_Liquidity As String = "41"
    Public Const cmRatio_AssetTurn_WorkCap As String = "42"
    Public Const cmRatio_AssetTurn_OperLev As String = "43"
    Public Const cmRatio_FinLev_DebtRatio As String = "44"
    Public Const cmRatio_FinLev_FinLev As String = "45"
    Public Const cmRatio_TotalLeverage As String = "46"
    Public Const cmPERatio As String = "47"
    Public Const cmPSales As String = "48"
    Public Const cmPBook As String = "49"
    Public Const cmPBook1 As String = "50"
    Public Const cmPBook3 As String = "51"
    Public Const cmPBook4 As String = "52"
    Public Const cmPCash As String = "53"
    Public Const cmOption2 As String = "54"
    Public Const cmCAPM As String = "55"
    Public Const cmMCPM As String = "56"
    Public Const cmGROE As String = "57"
    Public Const cmEQ As String = "58"
    Public Const cmREOneStageModel As String = "59"
    Public Const cmCAssets As String = "60"
    Public Const cmCSales As String = "61"
    Public Const cmCPrice As String = "62"
    Public Const cmBusSummary As String = "63"
    Public Const cmPriceSummary As String = "64"
    Public Const cmCOperInc As String = "65"

    ''' <summary>
    ''' Matches the largest code above, "65", which is also the number of codes from 1 to 65.
    ''' </summary>
    Public Const nModelTypes As Integer = 65

    ''' <summary>
    ''' Display labels for the stage variants. Many of them share the same text; for example,
    ''' cModelDiv1 and cModelFCFE1 are both "1 Stage". The label alone therefore does not identify a
    ''' model, while the cm code does.
    ''' </summary>
    Public Const cModelDiv1 As String = "1 Stage"
    Public Const cModelDiv2 As String = "2 Stage"
    Public Const cModelDivEarnings1 As String = "1 Stage"
    Public Const cModelDivEarnings2 As String = "2 Stage"
    Public Const cModelDivROE1 As String = "1 Stage"
    Public Const cModelDivROE2 As String = "2 Stage"
    Public Const cModelDivROA1 As String = "1 Stage"
    Public Const cModelDivROA2 As String = "2 Stage"
    Public Const cModelDivDupont1 As String = "1 Stage"
    Public Const cModelDivDupont2 As String = "2 Stage"

    Public Const cModelFCFE1 As String = "1 Stage"
    Public Const cModelFCFE2 As String = "2 Stage"
    Public Const cModelFCF1 As String = "1 Stage"
    Public Const cModelFCF2 As String = "2 Stage"

    Public Const cModelFCF_INC_NOTDR1 As String = "1 Stage"
    Public Const cModelFCF_INC_NOTDR2 As String = "2 Stage"
    ''' <summary>
    ''' Steady-state variants get their own label, "2 Stage Steady State", which differs from the
    ''' plain two-stage label.
    ''' </summary>
    Public Const cModelFCF_INC_NOTDR2_SS As String = "2 Stage Steady State"
    Public Const cModelFCF_INC_TDR1 As String = "1 Stage"
    Public Const cModelFCF_INC_TDR2 As String = "2 Stage"
    Public Const cModelFCF_INC_TDR2_SS As String = "2 Stage Steady State"
    Public Const cModelFCF_CF_NOTDR1 As String = "1 Stage"
    Public Const cModelFCF_CF_NOTDR2 As String = "2 Stage"
    Public Const cModelFCF_CF_NOTDR2_SS As String = "2 Stage Steady State"
    Public Const cModelFCF_CF_TDR1 As String = "1 Stage"
    Public Const cModelFCF_CF_TDR2 As String = "2 Stage"
    Public Const cModelFCF_CF_TDR2_SS As String = "2 Stage Steady State"

    Public Const cModelDivROEFund1 As String = "1 Stage"
    Public Const cModelDivROEFund2 As String = "2 Stage"
    Public Const cModelDivROAFund1 As String = "1 Stage"
    Public Const cModelDivROAFund2 As String = "2 Stage"
    Public Const cModelDivDupontFund1 As String = "1 Stage"
    Public Const cModelDivDupontFund2 As String = "2 Stage"


    ''' <summary>
    ''' Adds a single "Valuation Models" root to the tree and fills it. A TreeView shows children in
    ''' the order they are added, so these calls place the Dividend branch first, then Free Cash
    ''' Flow, then the residual income, earnings-growth and option branches. If this runs twice on
    ''' the same TreeView, a second root with the same key is added, but
    ''' TreeView1.Nodes("valmodels") returns the first one, so every new branch lands under the
    ''' original root.
    ''' </summary>
    Public Sub addValuationModels(ByVal TreeView1 As System.Windows.Forms.TreeView)
        With TreeView1
            .Nodes.Add("valmodels", "Valuation Models")
            addDivModel(TreeView1.Nodes("valmodels"))
            addFCFEModel(TreeView1.Nodes("valmodels"))
            addOptionModel(TreeView1.Nodes("valmodels"))
            ' Expand opens only the root. The first level of groups becomes visible, while deeper
            ' groups stay collapsed.
            .Nodes("valmodels").Expand()
        End With
    End Sub
    ''' <summary>
    ''' Adds the dividend branch under baseNode: a Discount Rates group with CAPM and MCPM leaves,
    ''' and a Simple Model group with 1 and 2 stage leaves keyed cmDiv1 and cmDiv2. Each nested With
    ''' rebinds the leading dot to the node just looked up, so ".Nodes" always means the children of
    ''' the innermost group.
    ''' </summary>
    Public Sub addDivModel(ByVal baseNode As System.Windows.Forms.TreeNode)
        With baseNode
            .Nodes.Add("divmodel", "Dividend Model")
            ' This lookup by key comes right after the Add. If the two keys ever differed, the
            ' indexer would yield Nothing, and setting Tag would throw a NullReferenceException.
            .Nodes("divmodel").Tag = "usertips_dividend_model"
            With .Nodes("divmodel")
                .Nodes.Add("discrate", "Discount Rates")
                .Nodes("discrate").Tag = "usertips_discrate"
                With .Nodes("discrate")
                    ' These leaves are keyed "55" and "56", so a selected leaf can be identified
                    ' by its Name rather than by its caption.
                    .Nodes.Add(cmCAPM, "CAPM")
                    .Nodes(cmCAPM).Tag = "usertips_discrate_capm"
                    .Nodes.Add(cmMCPM, "MCPM")
                    .Nodes(cmMCPM).Tag = "usertips_discrate_mcpm"
                End With
                .Nodes.Add("simplemodel", "Simple Model")
                .Nodes("simplemodel").Tag = "usertips_dividend_simple"
                With .Nodes("simplemodel")
                    .Nodes.Add(cmDiv1, "1 Stage")
                    .Nodes(cmDiv1).Tag = "usertips_dividend_simple1"
                    .Nodes.Add(cmDiv2, "2 Stage")
                    .Nodes(cmDiv2).Tag = "usertips_dividend_simple2"
                End With

            End With
        End With
    End Sub

    ''' <summary>
    ''' Builds a Free Cash Flow branch up to four levels deep. First come basic FCFE and FCFF
    ''' groups, each with 1 and 2 stage leaves. Then comes a derived-form group, split first by
    ''' statement form (income statement or cash flow statement) and then by whether a target debt
    ''' ratio is used, with each split ending in 1 Stage, 2 Stage and 2 Stage Steady State leaves.
    ''' The twelve derived leaves map one-to-one to the cmFCF_INC_ and cmFCF_CF_ codes 12 through
    ''' 23.
    ''' </summary>
    Public Sub addFCFEModel(ByVal baseNode As System.Windows.Forms.TreeNode)
        With baseNode
            .Nodes.Add("fcfmodel", "Free Cash Flow Model")
            .Nodes("fcfmodel").Tag = "usertips_fcf_model"
            With .Nodes("fcfmodel")
                .Nodes.Add("fcfe", "Basic FCFE Model")
                .Nodes("fcfe").Tag = "usertips_fcfe_basic"
                With .Nodes("fcfe")
                    .Nodes.Add(cmFCFE1, "1 Stage")
                    .Nodes(cmFCFE1).Tag = "usertips_fcfe_basic1"
                    .Nodes.Add(cmFCFE2, "2 Stage")
                    .Nodes(cmFCFE2).Tag = "usertips_fcfe_basic2"
                End With
                .Nodes.Add("fcf", "Basic FCFF Model")
                .Nodes("fcf").Tag = "usertips_fcf_basic"
                With .Nodes("fcf")
                    .Nodes.Add(cmFCF1, "1 Stage")
                    .Nodes(cmFCF1).Tag = "usertips_fcf_basic1"
                    .Nodes.Add(cmFCF2, "2 Stage")
                    .Nodes(cmFCF2).Tag = "usertips_fcf_basic2"
                End With

                .Nodes.Add("derivedfcf", "Derived Form FCFE Model")
                .Nodes("derivedfcf").Tag = "usertips_fcf_derived"
                With .Nodes("derivedfcf")
                    .Nodes.Add("incform", "Income Statement Form")
                    .Nodes("incform").Tag = "usertips_incform"
                    With .Nodes("incform")
                        ' The sub-group keys only need to be unique among siblings, because each
                        ' lookup searches just the current node's children. "incnotdr" and
                        ' "cfnotdr" could even share a key, since they have different parents.
                        .Nodes.Add("incnotdr", "No Target Debt Ratio")
                        .Nodes("incnotdr").Tag = "usertips_incform_notarget"
                        With .Nodes("incnotdr")
                            ' Leaves appear in the order added: 1, 2, then steady state. Their
                            ' codes here are 13, 16 and 17, so the codes are not consecutive and
                            ' do not set the layout.
                            .Nodes.Add(cmFCF_INC_NoTDR1, "1 Stage")
                            .Nodes(cmFCF_INC_NoTDR1).Tag = "usertips_fcf_inc_notdr_1"
                            .Nodes.Add(cmFCF_INC_NoTDR2, "2 Stage")
                            .Nodes(cmFCF_INC_NoTDR2).Tag = "usertips_fcf_inc_notdr_2"
                            .Nodes.Add(cmFCF_INC_NoTDR2_SS, "2 Stage Steady State")
                            .Nodes(cmFCF_INC_NoTDR2_SS).Tag = "usertips_fcf_inc_notdr_2_ss"
                        End With
                        .Nodes.Add("inctdr", "Target Debt Ratio")
                        .Nodes("inctdr").Tag = "usertips_incform_target"
                        With .Nodes("inctdr")
                            .Nodes.Add(cmFCF_INC_TDR1, "1 Stage")
                            .Nodes(cmFCF_INC_TDR1).Tag = "usertips_fcf_inc_tdr_1"
                            .Nodes.Add(cmFCF_INC_TDR2, "2 Stage")
                            .Nodes(cmFCF_INC_TDR2).Tag = "usertips_fcf_inc_tdr_2"
                            .Nodes.Add(cmFCF_INC_TDR2_SS, "2 Stage Steady State")
                            .Nodes(cmFCF_INC_TDR2_SS).Tag = "usertips_fcf_inc_tdr_2_SS"
                        End With
                    End With
                    .Nodes.Add("cfform", "Cash Flow Statement Form")
                    .Nodes("cfform").Tag = "usertips_cfform"
                    With .Nodes("cfform")
                        .Nodes.Add("cfnotdr", "No Target Debt Ratio")
                        .Nodes("cfnotdr").Tag = "usertips_cfform_notarget"
                        With .Nodes("cfnotdr")
                            .Nodes.Add(cmFCF_CF_NoTDR1, "1 Stage")
                            .Nodes(cmFCF_CF_NoTDR1).Tag = "usertips_fcf_cf_notdr_1"
                            .Nodes.Add(cmFCF_CF_NoTDR2, "2 Stage")
                            .Nodes(cmFCF_CF_NoTDR2).Tag = "usertips_fcf_cf_notdr_2"
                            .Nodes.Add(cmFCF_CF_NoTDR2_SS, "2 Stage Steady State")
                            .Nodes(cmFCF_CF_NoTDR2_SS).Tag = "usertips_fcf_cf_notdr_2_ss"
                        End With
                        .Nodes.Add("cftdr", "Target Debt Ratio")
                        .Nodes("cftdr").Tag = "usertips_cfform_target"
                        With .Nodes("cftdr")
                            .Nodes.Add(cmFCF_CF_TDR1, "1 Stage")
                            .Nodes(cmFCF_CF_TDR1).Tag = "usertips_fcf_cf_tdr_1"
                            .Nodes.Add(cmFCF_CF_TDR2, "2 Stage")
                            .Nodes(cmFCF_CF_TDR2).Tag = "usertips_fcf_cf_tdr_2"
                            .Nodes.Add(cmFCF_CF_TDR2_SS, "2 Stage Steady State")
                            .Nodes(cmFCF_CF_TDR2_SS).Tag = "usertips_fcf_cf_tdr_2_ss"
                        End With

                    End With
                End With
            End With
        End With
    End Sub

    ''' <summary>
    ''' Adds three siblings under baseNode: a Residual Income group, a single Abnormal Earnings
    ''' Growth leaf placed directly under baseNode with no group, and a distressed-firm group
    ''' holding the two Merton leaves.
    ''' </summary>
    Public Sub addOptionModel(ByVal baseNode As System.Windows.Forms.TreeNode)
        With baseNode
            ' This group is given no Tag, so its Tag stays Nothing.
            .Nodes.Add("remodels", "Residual Income Model")
            With .Nodes("remodels")
                ' The one-stage leaf (code "59") is added before the two-stage leaf (code "36"),
                ' so it shows first. Both leaves carry the same Tag, so only their Name tells them
                ' apart.
                .Nodes.Add(cmREOneStageModel, "One Stage Model")
                .Nodes(cmREOneStageModel).Tag = "usertips_remodel"
                .Nodes.Add(cmREModel, "Two Stage Model")
                .Nodes(cmREModel).Tag = "usertips_remodel"
            End With
            .Nodes.Add(cmEGModel, "Abnormal Earnings Growth Model")
            .Nodes(cmEGModel).Tag = "usertips_egmodel"
            .Nodes.Add("optionmodels", "Distressed Firm/Option Based Model")
            .Nodes("optionmodels").Tag = "usertips_optionmodel"
            With .Nodes("optionmodels")
                .Nodes.Add(cmOption, "Merton's Model")
                .Nodes(cmOption).Tag = "usertips_mertonmodel"
                .Nodes.Add(cmOption2, "Advanced Merton's Model")
                .Nodes(cmOption2).Tag = "usertips_advmertonmodel"
            End With

        End With
    End Sub

    ''' <summary>
    ''' Adds two roots directly to the TreeView rather than under a shared parent. The first is
    ''' Common Size Analysis with four leaves; the second is Financial Statement Analysis, split
    ''' into Business Ratios and Price Ratios. The codes used here (35, 38 to 53, 57, 58, 60 to 65)
    ''' and the group keys do not overlap those of the valuation tree, so both builders can fill the
    ''' same TreeView without two nodes sharing a key.
    ''' </summary>
    Public Sub addRatioModels(ByVal treeview1 As System.Windows.Forms.TreeView)
        With treeview1
            ' The common size leaves receive no Tag, so their Tag is Nothing.
            .Nodes.Add("csize", "Common Size Analysis")
            With .Nodes("csize")
                .Nodes.Add(cmCAssets, "Total Assets")
                .Nodes.Add(cmCSales, "Sales")
                .Nodes.Add(cmCPrice, "Market Price")
                .Nodes.Add(cmCOperInc, "Operating Income (Variable/Full Costing)")
            End With


            .Nodes.Add("fsa", "Financial Statement Analysis")
            With .Nodes("fsa")
                ' Inside With .Nodes("fsa"), the bare .Tag sets the Tag of the fsa node itself,
                ' not of a child.
                .Tag = "usertips_fsa"
                .Nodes.Add("ratio", "Business Ratios")
                .Nodes("ratio").Tag = "usertips_buseffratio"
                With .Nodes("ratio")
                    ' Fundamental Growth, like the Summary leaf added last, has no Tag and sits
                    ' directly under Business Ratios rather than in a sub-group.
                    .Nodes.Add(cmGROE, "Fundamental Growth")
                    .Nodes.Add("roe", "Analyzing ROE")
                    .Nodes("roe").Tag = "usertips_roe"
                    With .Nodes("roe")
                        .Nodes.Add(cmRatio_ROEDupont, "DuPont Ratios")
                        .Nodes(cmRatio_ROEDupont).Tag = "usertips_ratio_roedupont"
                        .Nodes.Add(cmRatio_ROEDupontBurden, "DuPont Burden Analysis")
                        .Nodes(cmRatio_ROEDupontBurden).Tag = "usertips_ratio_roedupontburden"
                    End With

                    .Nodes.Add("profit", "Analyzing Profitability")
                    .Nodes("profit").Tag = "usertips_ratio_profitability"
                    With .Nodes("profit")
                        .Nodes.Add(cmRatio_ProfitRatio, "Profitability Ratios")
                        .Nodes(cmRatio_ProfitRatio).Tag = "usertips_ratio_profitratio"
                    End With

                    .Nodes.Add("assetturn", "Analyzing Asset Turnover")
                    .Nodes("assetturn").Tag = "usertips_ratio_assetturnover"
                    With .Nodes("assetturn")
                        ' Working Capital (code "42") is added before Liquidity ("41"), so the
                        ' display order follows these calls, not the codes.
                        .Nodes.Add(cmRatio_AssetTurn_WorkCap, "Working Capital")
                        .Nodes(cmRatio_AssetTurn_WorkCap).Tag = "usertips_ratio_assetturn_workcap"
                        .Nodes.Add(cmRatio_AssetTurn_Liquidity, "Liquidity")
                        .Nodes(cmRatio_AssetTurn_Liquidity).Tag = "usertips_ratio_assetturn_liquidity"
                    End With

                    .Nodes.Add("finlev", "Analyzing Financial Leverage")
                    .Nodes("finlev").Tag = "usertips_ratio_finlev"
                    With .Nodes("finlev")
                        .Nodes.Add(cmRatio_FinLev_DebtRatio, "Debt Ratios")
                        .Nodes(cmRatio_FinLev_DebtRatio).Tag = "usertips_ratio_finlev_debtratio"
                    End With

                    ' Activity Analysis holds the three degree-of-leverage leaves, including codes
                    ' whose names begin with cmRatio_AssetTurn_ and cmRatio_FinLev_. The group
                    ' itself has no Tag.
                    .Nodes.Add("actanalysis", "Activity Analysis")
                    With .Nodes("actanalysis")
                        .Nodes.Add(cmRatio_AssetTurn_OperLev, "Degree of Operating Leverage")
                        .Nodes(cmRatio_AssetTurn_OperLev).Tag = "usertips_ratio_assetturn_operlev"
                        .Nodes.Add(cmRatio_FinLev_FinLev, "Degree of Financial Leverage")
                        .Nodes(cmRatio_FinLev_FinLev).Tag = "usertips_ratio_finlev_degfinlev"
                        .Nodes.Add(cmRatio_TotalLeverage, "Degree of Total Leverage")
                        .Nodes(cmRatio_TotalLeverage).Tag = "usertips_ratio_DegreeTotalLeverage"
                    End With
                    ' Added last so that Summary appears at the bottom of the Business Ratios
                    ' list.
                    .Nodes.Add(cmBusSummary, "Summary")
                End With

                .Nodes.Add("pratio", "Price Ratios")
                .Nodes("pratio").Tag = "usertips_priceratios"
                With .Nodes("pratio")
                    .Nodes.Add(cmPERatio, "Price to Earnings")
                    .Nodes(cmPERatio).Tag = "usertips_pe"
                    .Nodes.Add(cmPSales, "Price to Sales")
                    .Nodes(cmPSales).Tag = "usertips_psales"
                    .Nodes.Add("pricetobook", "Price to Book")
                    With .Nodes("pricetobook")
                        .Tag = "usertips_pbook"
                        ' The DuPont Ratios leaf reuses its parent's Tag, "usertips_pbook", so the
                        ' group and this leaf cannot be told apart by Tag.
                        .Nodes.Add(cmPBook, "DuPont Ratios")
                        .Nodes(cmPBook).Tag = "usertips_pbook"
                        .Nodes.Add(cmPBook1, "DuPont Burden Analysis")
                        .Nodes(cmPBook1).Tag = "usertips_pbook1"
                        .Nodes.Add(cmPBook3, "Turnover Analysis")
                        .Nodes(cmPBook3).Tag = "usertips_pbook3"
                        .Nodes.Add(cmPBook4, "Degree of Leverage")
                        .Nodes(cmPBook4).Tag = "usertips_pbook4"
                    End With

                    .Nodes.Add(cmPCash, "Price to Cash Ratios")
                    .Nodes(cmPCash).Tag = "usertips_pcash"
                    .Nodes.Add(cmEQ, "Quality of Earnings")
                    .Nodes(cmEQ).Tag = "usertips_eqbe"
                    .Nodes.Add(cmAltman, "Altman Model")
                    .Nodes(cmAltman).Tag = "usertips_altmanmodel"
                    .Nodes.Add(cmPriceSummary, "Summary")
                End With
            End With

            ' Expanded only after all its children exist. The Common Size root and all nested
            ' groups stay collapsed.
            .Nodes("fsa").Expand()
        End With
    End Sub

End Module
