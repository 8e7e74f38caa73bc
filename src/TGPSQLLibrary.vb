''' <summary>
''' Holds fixed T-SQL texts as Friend constants, so only code in this assembly can reach them. The
''' texts take no parameters and nothing is concatenated into them. Any change of year or filter has
''' to be made in the text itself.
''' </summary>
Public Class TGPSQLLibrary

    ''' <summary>
    ''' Supplies two fixed report queries over general ledger and purchasing tables.
    ''' TGPSQL_TrialBalance gives each account of one year its beginning balance, and for each of
    ''' twelve periods its debit, credit, net change and running ending balance, plus four quarter
    ''' blocks that each count from January. TGPSQL_LastPricePaid lists each inventory item with its
    ''' latest receipt date, its current cost and the cost paid on that date. The column aliases in
    ''' each text are the names readers of the result get, so renaming one changes what they must
    ''' ask for.
    ''' </summary>
    Friend Const TGPSQL_TrialBalance As String = "
 

	WITH YearParam AS 
	( 
		-- Locate the current year and previous year if current month is January
		SELECT YearParam = 2024
		--SELECT YearParam = IIF(MONTH(GETDATE()) = 1 , YEAR(GETDATE()) -1, YEAR(GETDATE()) )
	)
 
SELECT TOP 1000000 -- Include number of rows to allow ORDER BY clause inside the script
 
		  RTRIM(A2.ACTNUMST)                                            [AccountNo]
		, RTRIM(A2.ACTNUMBR_1)                                          [Division]  -- Change the column names based on the results from table SY00300 listed above
		, RTRIM(A2.ACTNUMBR_2)                                          [Main]
		, RTRIM(A2.ACTNUMBR_3)                                          [Dept]
		, RTRIM(A1.ACTDESCR)                                            AccountDescription
		, dbo.DYN_FUNC_Posting_Type (A1.PSTNGTYP)                       Posting_Type
		, RTRIM(A3.ACCATDSC )                                           Category

		, Coalesce(DebitBeg-CreditBeg,0)                                Begining_Balance


		, Coalesce(DebitJan,0)                                          January_Debit
		, Coalesce(-CreditJan,0)                                        January_Credit
		, Coalesce(DebitJan-CreditJan,0)                                January_NetChange
		, Coalesce(DebitBeg-CreditBeg,0) 
			+ Coalesce(DebitJan-CreditJan,0)                            January_Ending

		, Coalesce(DebitFeb,0)                                          February_Debit
		, Coalesce(-CreditFeb,0)                                        February_Credit
		, Coalesce(DebitFeb -CreditFeb,0)                               February_NetChange
		, Coalesce(DebitBeg-CreditBeg,0) 
			+ Coalesce(DebitJan-CreditJan,0) 
			+ Coalesce(DebitFeb -CreditFeb,0)                           February_Ending

		, Coalesce(DebitMar,0)                                          March_Debit
		, Coalesce(-CreditMar,0)                                        March_Credit
		, Coalesce(DebitMar -CreditMar,0)                               March_NetChange
		, Coalesce(DebitBeg-CreditBeg,0) 
			+ Coalesce(DebitJan-CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)                           March_Ending

		, Coalesce(DebitJan,0)+Coalesce(DebitFeb,0)+Coalesce(DebitMar,0) QTR1_Debit
		, Coalesce(-CreditJan,0)+Coalesce(-CreditFeb,0)+Coalesce(-CreditMar,0) QTR1_Credit
		, Coalesce(DebitJan-CreditJan,0)+Coalesce(DebitFeb-CreditFeb,0)+Coalesce(DebitMar-CreditMar,0)  QTR1_Netchange
		, Coalesce(DebitBeg-CreditBeg,0) 
			+ Coalesce(DebitJan-CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)                           QTR1_Ending


		, Coalesce(DebitApr,0)                                          April_Debit
		, Coalesce(-CreditApr,0)                                        April_Credit
		, Coalesce(DebitApr - CreditApr,0)                              April_NetChange
		, Coalesce(DebitBeg - CreditBeg,0) 
			+ Coalesce(DebitJan - CreditJan,0)  
			+ Coalesce(DebitFeb - CreditFeb,0) 
			+ Coalesce(DebitMar - CreditMar,0) 
			+ Coalesce(DebitApr - CreditApr,0)                          April_Ending


		, Coalesce(DebitMay,0)                                          May_Debit
		, Coalesce(-CreditMay,0)                                        May_Credit
		, Coalesce(DebitMay -CreditMay,0)                               May_NetChange
		, Coalesce(DebitBeg-CreditBeg,0) 
			+ Coalesce(DebitJan-CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0) 
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0)                           May_Ending

		, Coalesce(DebitJun,0)                                          June_Debit
		, Coalesce(-CreditJun,0)                                        June_Credit
		, Coalesce(DebitJun -CreditJun,0)                               June_NetChange
		, Coalesce(DebitBeg-CreditBeg,0) 
			+ Coalesce(DebitJan-CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0) 
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0) 
			+ Coalesce(DebitJun -CreditJun,0)                           June_Ending


		, Coalesce(DebitJan,0)+Coalesce(DebitFeb,0)+Coalesce(DebitMar,0)
					+Coalesce(DebitApr,0)+Coalesce(DebitMay,0)+Coalesce(DebitJun,0) QTR2_Debit
		, Coalesce(-CreditJan,0)+Coalesce(-CreditFeb,0)+Coalesce(-CreditMar,0)
					+Coalesce(-CreditApr,0)+Coalesce(-CreditMay,0)+Coalesce(-CreditJun,0) QTR2_Credit
		, Coalesce(DebitJan-CreditJan,0)+Coalesce(DebitFeb-CreditFeb,0)+Coalesce(DebitMar-CreditMar,0)
			+Coalesce(DebitApr-CreditApr,0)+Coalesce(DebitMay-CreditMay,0)+Coalesce(DebitJun-CreditJun,0)  QTR2_Netchange
		, Coalesce(DebitBeg-CreditBeg,0) 
			+ Coalesce(DebitJan -CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)
			+ Coalesce(DebitApr -CreditApr,0)  
			+ Coalesce(DebitMay -CreditMay,0) 
			+ Coalesce(DebitJun -CreditJun,0)                           QTR2_Ending


		, Coalesce(DebitJul,0)                                          July_Debit
		, Coalesce(-CreditJul,0)                                        July_Credit
		, Coalesce(DebitJul -CreditJul,0)                               July_NetChange
		, Coalesce(DebitBeg-CreditBeg,0) 
			+ Coalesce(DebitJan-CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0) 
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0) 
			+ Coalesce(DebitJun -CreditJun,0) 
			+ Coalesce(DebitJul -CreditJul,0)                           July_Ending


		, Coalesce(DebitAug,0)											Debit_August
		, Coalesce(-CreditAug,0)											Credit_August
		, Coalesce(DebitAug - CreditAug,0)								NetChange_August
		, Coalesce(DebitBeg - CreditBeg,0) 
			+ Coalesce(DebitJan -CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)  
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0)  
			+ Coalesce(DebitJun -CreditJun,0) 
			+ Coalesce(DebitJul -CreditJul,0) 
			+ Coalesce(DebitAug -CreditAug,0)							Ending_August


		, Coalesce(DebitSep,0)											Debit_September
		, Coalesce(-CreditSep,0)										Credit_September
		, Coalesce(DebitSep -CreditSep,0)								NetChange_September
		, Coalesce(DebitBeg - CreditBeg,0) 
			+ Coalesce(DebitJan -CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)  
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0)  
			+ Coalesce(DebitJun -CreditJun,0) 
			+ Coalesce(DebitJul -CreditJul,0) 
			+ Coalesce(DebitAug -CreditAug,0)
			+ Coalesce(DebitSep -CreditSep,0)							Ending_September




		, Coalesce(DebitJan,0)+Coalesce(DebitFeb,0)+Coalesce(DebitMar,0)
					+Coalesce(DebitApr,0)+Coalesce(DebitMay,0)+Coalesce(DebitJun,0)
					+Coalesce(DebitJul,0)+Coalesce(DebitAug,0)+Coalesce(DebitSep,0) QTR3_Debit
		, Coalesce(-CreditJan,0)+Coalesce(-CreditFeb,0)+Coalesce(-CreditMar,0)
					+Coalesce(-CreditApr,0)+Coalesce(-CreditMay,0)+Coalesce(-CreditJun,0)
					+Coalesce(-CreditJul,0)+Coalesce(-CreditAug,0)+Coalesce(-CreditSep,0) QTR3_Credit
		, Coalesce(DebitJan-CreditJan,0)+Coalesce(DebitFeb-CreditFeb,0)+Coalesce(DebitMar-CreditMar,0)
			+Coalesce(DebitApr-CreditApr,0)+Coalesce(DebitMay-CreditMay,0)+Coalesce(DebitJun-CreditJun,0)
			+Coalesce(DebitJul-CreditJul,0)+Coalesce(DebitAug-CreditAug,0)+Coalesce(DebitSep-CreditSep,0)  QTR3_Netchange
		, Coalesce(DebitBeg - CreditBeg,0) 
			+ Coalesce(DebitJan -CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)  
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0)  
			+ Coalesce(DebitJun -CreditJun,0) 
			+ Coalesce(DebitJul -CreditJul,0) 
			+ Coalesce(DebitAug -CreditAug,0)
			+ Coalesce(DebitSep -CreditSep,0)                           QTR3_Ending


		, Coalesce(DebitOct,0)											Debit_October
		, Coalesce(-CreditOct,0)										Credit_October
		, Coalesce(DebitOct -CreditOct,0)								NetChange_October
		, Coalesce(DebitBeg - CreditBeg,0) 
			+ Coalesce(DebitJan -CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)  
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0)  
			+ Coalesce(DebitJun -CreditJun,0) 
			+ Coalesce(DebitJul -CreditJul,0) 
			+ Coalesce(DebitAug -CreditAug,0)
			+ Coalesce(DebitSep -CreditSep,0) 
			+ Coalesce(DebitOct -CreditOct,0)							Ending_October

		, Coalesce(DebitNov,0)											Debit_November
		, Coalesce(-CreditNov,0)										Credit_November
		, Coalesce(DebitNov -CreditNov,0)								NetChange_November
		, Coalesce(DebitBeg - CreditBeg,0) 
			+ Coalesce(DebitJan -CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)  
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0)  
			+ Coalesce(DebitJun -CreditJun,0) 
			+ Coalesce(DebitJul -CreditJul,0) 
			+ Coalesce(DebitAug -CreditAug,0)
			+ Coalesce(DebitSep -CreditSep,0) 
			+ Coalesce(DebitOct -CreditOct,0)  
			+ Coalesce(DebitNov -CreditNov,0)							Ending_November

		, Coalesce(DebitDec,0)											Debit_December
		, Coalesce(-CreditDec,0)										Credit_December
		, Coalesce(DebitDec -CreditDec,0)								NetChange_December
		, Coalesce(DebitBeg - CreditBeg,0) 
			+ Coalesce(DebitJan -CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)  
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0)  
			+ Coalesce(DebitJun -CreditJun,0) 
			+ Coalesce(DebitJul -CreditJul,0) 
			+ Coalesce(DebitAug -CreditAug,0)
			+ Coalesce(DebitSep -CreditSep,0) 
			+ Coalesce(DebitOct -CreditOct,0)  
			+ Coalesce(DebitNov -CreditNov,0) 
			+ Coalesce(DebitDec -CreditDec,0)							Ending_December


		, Coalesce(DebitJan,0)+Coalesce(DebitFeb,0)+Coalesce(DebitMar,0)
					+Coalesce(DebitApr,0)+Coalesce(DebitMay,0)+Coalesce(DebitJun,0)
					+Coalesce(DebitJul,0)+Coalesce(DebitAug,0)+Coalesce(DebitSep,0)
					+Coalesce(DebitOct,0)+Coalesce(DebitNov,0)+Coalesce(DebitDec,0) QTR4_Debit
		, Coalesce(-CreditJan,0)+Coalesce(-CreditFeb,0)+Coalesce(-CreditMar,0)
					+Coalesce(-CreditApr,0)+Coalesce(-CreditMay,0)+Coalesce(-CreditJun,0)
					+Coalesce(-CreditJul,0)+Coalesce(-CreditAug,0)+Coalesce(-CreditSep,0)
					+Coalesce(-CreditOct,0)+Coalesce(-CreditNov,0)+Coalesce(-CreditDec,0) QTR4_Credit
		, Coalesce(DebitJan-CreditJan,0)+Coalesce(DebitFeb-CreditFeb,0)+Coalesce(DebitMar-CreditMar,0)
			+Coalesce(DebitApr-CreditApr,0)+Coalesce(DebitMay-CreditMay,0)+Coalesce(DebitJun-CreditJun,0)
			+Coalesce(DebitJul-CreditJul,0)+Coalesce(DebitAug-CreditAug,0)+Coalesce(DebitSep-CreditSep,0)
			+Coalesce(DebitOct-CreditOct,0)+Coalesce(DebitNov-CreditNov,0)+Coalesce(DebitDec-CreditDec,0)  QTR4_Netchange
		, Coalesce(DebitBeg - CreditBeg,0) 
			+ Coalesce(DebitJan -CreditJan,0)  
			+ Coalesce(DebitFeb -CreditFeb,0) 
			+ Coalesce(DebitMar -CreditMar,0)  
			+ Coalesce(DebitApr -CreditApr,0) 
			+ Coalesce(DebitMay -CreditMay,0)  
			+ Coalesce(DebitJun -CreditJun,0) 
			+ Coalesce(DebitJul -CreditJul,0) 
			+ Coalesce(DebitAug -CreditAug,0)
			+ Coalesce(DebitSep -CreditSep,0) 
			+ Coalesce(DebitOct -CreditOct,0) 
			+ Coalesce(DebitNov -CreditNov,0)
			+ Coalesce(DebitDec -CreditDec,0)                           QTR4_Ending

	FROM 
		GL00100 A1                                                      -- Account Master
		JOIN GL00105 A2 ON A1.ACTINDX  = A2.ACTINDX                     -- Account Index Master
		JOIN GL00102 A3 ON A1.ACCATNUM = A3.ACCATNUM                    -- Account Category Master
		FULL JOIN 
		(
			SELECT ACTINDX, Sum([0]) DebitBeg
				, Sum([1])  DebitJan, Sum([2])  DebitFeb, Sum([3])  DebitMar 
				, Sum([4])  DebitApr, Sum([5])  DebitMay, Sum([6])  DebitJun 
				, Sum([7])  DebitJul, Sum([8])  DebitAug, Sum([9])  DebitSep 
				, Sum([10]) DebitOct, Sum([11]) DebitNov, Sum([12]) DebitDec
				FROM 
					( 
						SELECT ACTINDX, [0], [1], [2], [3], [4], [5], [6], [7], [8], [9], [10], [11], [12]
						FROM  
						(SELECT ACTINDX, YEAR1, PERIODID,  DEBITAMT  ,  CRDTAMNT  
							FROM GL10110                                -- Account Current Summary Master
								CROSS APPLY YearParam                   -- This is so we can bring the year as parameter from the script on 
							WHERE EXISTS(SELECT 1 
											FROM SY40101  CROSS APPLY YearParam
											WHERE YEAR1 = YearParam.YearParam AND HISTORYR = 0)
												AND   YEAR1 = YearParam.YearParam
						UNION ALL
						 SELECT ACTINDX, YEAR1, PERIODID,  DEBITAMT  ,  CRDTAMNT  
							FROM GL10111                                -- Account Summary History
								CROSS APPLY YearParam
							WHERE EXISTS(
											SELECT 1 
												FROM SY40101            -- Period Header
													CROSS APPLY YearParam 
												WHERE YEAR1 = YearParam.YearParam AND HISTORYR = 1
										)
												AND   YEAR1 = YearParam.YearParam
						  ) AS SumActIdx  
						PIVOT  -- To create a column for each month
						(  
							SUM(DEBITAMT)   
							FOR PERIODID IN ([0], [1], [2], [3], [4], [5], [6], [7], [8], [9], [10], [11], [12])  
						) AS PivotTable 
					) A
				GROUP BY ACTINDX
		) D ON A1.ACTINDX = D.ACTINDX
		FULL JOIN
		(
			SELECT ACTINDX, Sum([0]) CreditBeg
				, Sum([1]) CreditJan, Sum([2]) CreditFeb, Sum([3]) CreditMar 
				, Sum([4]) CreditApr, Sum([5]) CreditMay, Sum([6]) CreditJun 
				, Sum([7]) CreditJul, Sum([8]) CreditAug, Sum([9]) CreditSep 
				, Sum([10]) CreditOct, Sum([11]) CreditNov, Sum([12]) CreditDec
				FROM 
					(
						SELECT ACTINDX, [0], [1], [2], [3], [4], [5], [6], [7], [8], [9], [10], [11], [12]
						FROM  
						(SELECT ACTINDX, PERIODID,  DEBITAMT  ,  CRDTAMNT  
							FROM GL10110 
								CROSS APPLY YearParam
							WHERE EXISTS(SELECT 1 FROM SY40101  CROSS APPLY YearParam WHERE YEAR1 = YearParam.YearParam AND HISTORYR = 0)
												AND   YEAR1 = YearParam.YearParam
							UNION ALL
						  SELECT ACTINDX, PERIODID,  DEBITAMT  ,  CRDTAMNT  
							FROM GL10111 
								CROSS APPLY YearParam
							WHERE EXISTS
									(
										SELECT 1 
											FROM SY40101  
												CROSS APPLY YearParam 
											WHERE YEAR1 = YearParam.YearParam AND HISTORYR = 1
									)
												AND   YEAR1 = YearParam.YearParam
						  ) AS SumActIdx  
						PIVOT  
						(  
							SUM(CRDTAMNT)   
							FOR PERIODID IN ([0], [1], [2], [3], [4], [5], [6], [7], [8], [9], [10], [11], [12])  
						) AS PivotTable

					) A
				GROUP BY ACTINDX
			) C ON A1.ACTINDX = c.ACTINDX 
	WHERE   A1.ACCTTYPE = 1
 
		AND      ABS(COALESCE(DebitBeg,0)) + ABS(Coalesce(-CreditBeg,0)) 
				+ABS(COALESCE(DebitJan,0)) + ABS(Coalesce(-CreditJan,0)) 
				+ABS(COALESCE(DebitFeb,0)) + ABS(Coalesce(-CreditFeb,0)) 
				+ABS(COALESCE(DebitMar,0)) + ABS(Coalesce(-CreditMar,0)) 
				+ABS(COALESCE(DebitApr,0)) + ABS(Coalesce(-CreditApr,0)) 
				+ABS(COALESCE(DebitMay,0)) + ABS(Coalesce(-CreditMay,0)) 
				+ABS(COALESCE(DebitJun,0)) + ABS(Coalesce(-CreditJun,0)) 
				+ABS(COALESCE(DebitJul,0)) + ABS(Coalesce(-CreditJul,0)) 
				+ABS(COALESCE(DebitAug,0)) + ABS(Coalesce(-CreditAug,0)) 
				+ABS(COALESCE(DebitSep,0)) + ABS(Coalesce(-CreditSep,0)) 
				+ABS(COALESCE(DebitOct,0)) + ABS(Coalesce(-CreditOct,0)) 
				+ABS(COALESCE(DebitNov,0)) + ABS(Coalesce(-CreditNov,0)) 
				+ABS(COALESCE(DebitDec,0)) + ABS(Coalesce(-CreditDec,0)) 
	
	
	
		<> 0
		ORDER BY AccountNo"

    ''' <summary>
    ''' Latest receipt cost per inventory item. Receipt lines come from the POP10300/POP10310 and
    ''' POP30300/POP30310 pairs, joined on poprctnm and combined with UNION ALL. Subquery A and
    ''' subquery C must keep the same NONINVEN and POPTYPE filters. If they differ, an item's latest
    ''' date in C may have no matching line in A, and the item drops out. Unit cost is divided by
    ''' UMQTYINB to give a cost per base unit, rounded to 2 places. For example, UNITCOST 24 with
    ''' UMQTYINB 12 gives 2.00. A zero UMQTYINB makes SQL Server raise a divide-by-zero error, and
    ''' the whole query fails. Joining to C keeps only lines on the item's latest receipt date. When
    ''' several receipts share that date, MAX returns the highest unit cost among them. Items with
    ''' no qualifying receipt never appear, because every join is an inner join. Convert(date, ...)
    ''' drops the time part of the receipt date.
    ''' </summary>
    Friend Const TGPSQL_LastPricePaid As String = "
 
			SELECT DISTINCT RTRIM(I.ITEMNMBR) ItemNo
					, RTRIM(I.ITEMDESC) ItemDescription
					, RTRIM(I.UOMSCHDL) UofM
					, Convert(date, A.receiptdate) LastReceipt
					, Convert(decimal(18,2), I.CURRCOST) CurrentCost
					, MAX(Unitcost) LastPricePaid
				FROM IV00101 I
					JOIN (
							SELECT ITEMNMBR, receiptdate, Convert(decimal(18,2), UNITCOST/UMQTYINB) UNITCOST   
								FROM POP10300 h 
									JOIN POP10310 d ON h.poprctnm = d.poprctnm 
								WHERE NONINVEN = 0
									AND H.POPTYPE IN (2,3)
							UNION ALL
							SELECT ITEMNMBR, receiptdate, Convert(decimal(18,2), UNITCOST/UMQTYINB) UNITCOST   
								FROM POP30300 h 
									JOIN POP30310 d ON h.poprctnm = d.poprctnm 
								WHERE NONINVEN = 0
									AND H.POPTYPE IN (2,3)
						) A ON I.ITEMNMBR = A.ITEMNMBR
 
					JOIN 
						(
							SELECT ITEMNMBR, MAX(receiptdate) receiptdate
								FROM 
									(
										SELECT ITEMNMBR, receiptdate  
											FROM POP10300 h 
												JOIN POP10310 d ON h.poprctnm = d.poprctnm 
											WHERE NONINVEN = 0
									AND H.POPTYPE IN (2,3)
										UNION ALL
										SELECT ITEMNMBR, receiptdate  
											FROM POP30300 h 
												JOIN POP30310 d on h.poprctnm = d.poprctnm 
											WHERE NONINVEN = 0
									AND H.POPTYPE IN (2,3)
									) B
								GROUP BY ITEMNMBR
						) C On C.ITEMNMBR = A.ITEMNMBR AND C.receiptdate = A.receiptdate   
				GROUP BY I.ITEMNMBR, I.ITEMDESC, I.UOMSCHDL, A.receiptdate, I.CURRCOST

"

End Class
