Imports MySqlConnector

Partial Public Class WarehouseShippingPlanningReport
    Inherits Form

    ''' <summary>
    ''' Fills DataGridView1 from one query. It reads the coverage and reorder values from two text
    ''' boxes and computes the sales, inventory and shipping-plan figures for each listing in SQL.
    ''' It then rebuilds the grid as a checkbox column followed by columns bound by field name. The
    ''' grid does no arithmetic of its own; it only displays what the query returns. On an empty
    ''' result the grid is left with no columns, and the caption and a message report zero results.
    ''' </summary>
    Private Sub _SearchFBMNoFulfillment()
        ' The command gets its text and two parameters here and is then handed to
        ' ModelMain._GetDataSet. The row filter is the fixed WHERE at the end of the text. A
        ' listing is kept when its shipping_logistic_type is not 'fulfillment', when its
        ' last_updated is on or after a fixed cutoff, and when the isfba join finds no fulfillment
        ' listing for the same product_id. A NULL logistic type fails the <> test, so that listing
        ' is dropped. A listing whose seller_custom_field matches no product still passes, because
        ' its null product_id matches nothing in isfba; it shows with empty product columns.
        Dim cmd As New MySqlCommand
        ' The grid is rebuilt on every search. Old columns and the old data source are cleared
        ' first so the fixed indices below address fresh columns.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        ' CDec throws on text that is not a number and parses with the current culture. The value
        ' then goes into the SQL as a parameter.
        Dim meliCoberturaMax As Decimal = CDec(MeliCoberturaMaxTxt.Text)
        ' meliReorden is the Weeks threshold for Envio. With Weeks always 0, any value of 0 or
        ' more passes Envio_1 through on every row, and a negative value sets Envio to 0
        ' everywhere.
        Dim meliReorden As Decimal = CDec(MeliReordenTxt.Text)
        ' meliInvFBM is 0 and is written into the SQL as a literal, so InvFBM is 0 on every row.
        ' As a result, Weeks and Meses are 0 and the InvFBM <= 0 test inside FD is always true.
        ' RestaAcotadoFBA equals StockMaximoAcotado, and AlertaStock is 'SinStock' unless
        ' meliCoberturaMax is negative.
        Dim meliInvFBM As Decimal = 0
        ' Each derived value is written out in full wherever it is reused, because MySQL cannot
        ' refer to a column alias from the same SELECT list. A change to FD, Techo, StockIdeal or
        ' InvTotalxTecho must be repeated in every copy. Otherwise StockMaximoAcotado,
        ' RestaAcotadoFBA, Envio_1, Envio and AlertaStock will disagree with the columns shown
        ' beside them.
        cmd.CommandText = $"SELECT
								p.product_id,
								p.seller_sku,
								m.item_id,
								m.shipping_logistic_type,
								m.`status` as 'meli_status',
								REPLACE(cat.category_name,',',' ')  as 'category_name',
								REPLACE(sub.subcategory_name,',',' ')  as 'subcategory_name',
								brand.`name` as 'brand',
								IFNULL(c.four_weeks_ago,0) as 'four_weeks_ago' ,
								IFNULL(c.three_weeks_ago,0) as 'three_weeks_ago',
								IFNULL(c.two_weeks_ago,0) as 'two_weeks_ago',
								IFNULL(c.last_week,0) as 'last_week',
								IFNULL(c.average_last_two_weeks,0) as 'average_last_two_weeks',
								IFNULL(c.average_last_four_weeks,0) as 'average_last_four_weeks',
								IFNULL(c.sum_rest,0) as 'sum_rest',
								IFNULL(c.sum_meli,0) as 'sum_meli',
								IFNULL(c.percent_meli,0) as 'percent_meli',
	
								CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 50
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 15
								ELSE 	IFNULL(c.percent_meli,0) END as 'Techo',
	
								{meliInvFBM}  as 'InvFBM',
	
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END as 'FD',
		
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN {meliInvFBM} / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE {meliInvFBM} / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END as 'Weeks',
		
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN ({meliInvFBM} / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks)))/4.3
									ELSE ({meliInvFBM} / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)))/4.3 END as 'Meses',
		
								ROUND((CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax,0) as 'StockIdeal',
		
								IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0) as 'InvTotal',
	
								IFNULL(sumpending.quantity_pending,0) as 'quantity_pending',
	
								ROUND(CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END,0) as 'InvTotalxTecho',
	
	
									ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax) 
									ELSE (ROUND(CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
										IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
										IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
										IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END,0))
								END,0) AS 'StockMaximoAcotado',
	
								 (ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax) 
								ELSE (ROUND(CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END,0))
								END,0)) - {meliInvFBM}
							 as 'RestaAcotadoFBA',
 
							 CASE WHEN 
								/*SI RestaAcotadoFBA>0 = RestaAcotadoFBA SINO 0*/
								(
								(ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
								THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax) 
								ELSE (ROUND(CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END,0))
								END,0)) - {meliInvFBM}
								)>0 THEN 
								(
	
								(ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax) 
								ELSE (ROUND(CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END,0))
								END,0)) - {meliInvFBM}
	
								) ELSE 0 
	
								END AS 'Envio_1',
	
	
								/*SI WEEKS<=punto reorden = ENVIO_1 SINO = 0*/
								CASE WHEN 
								(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN {meliInvFBM} / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE {meliInvFBM} / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END)<=@meliReorden
								) THEN (
								CASE WHEN 
								/*SI RestaAcotadoFBA>0 = RestaAcotadoFBA SINO 0*/
								(
								(ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax) 
								ELSE (ROUND(CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END,0))
								END,0)) - {meliInvFBM}
								)>0 THEN 
								(
	
								(ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @meliCoberturaMax) 
								ELSE (ROUND(CASE WHEN (IFNULL(c.percent_meli,0)>50) THEN 
									IFNULL(((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_meli,0)<15) THEN 
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((IFNULL(d.InvSydarex,0)+IFNULL(d.InvSydarex2,0)+IFNULL(d.InvCTI,0)+{meliInvFBM}-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_meli,0)/100),0)
								END,0))
								END,0)) - {meliInvFBM}
	
								) ELSE 0 
	
								END
								) ELSE 0
								END AS 'Envio',
	
								CASE WHEN 
								(
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN {meliInvFBM} / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE {meliInvFBM} / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END
								)>@meliCoberturaMax THEN 'SobreStock'
								WHEN 
								(
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN {meliInvFBM} / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE {meliInvFBM} / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END
								) = 0 THEN 'SinStock'
								WHEN
								(
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ({meliInvFBM}<=0) 
									THEN {meliInvFBM} / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE {meliInvFBM} / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END
								)<4.5 THEN 'PocoStock'
								ELSE
									'OK'
								END 'AlertaStock',
	
								IFNULL(d.InvSydarex,0) as 'InvSydarex',
								IFNULL(d.InvSydarex2,0) as 'InvSydarex2',
								IFNULL(d.InvCTI,0) as 'InvCTI',
								p.length,
								p.width,
								p.height,
								p.weight,
								CASE WHEN p.length < 120 AND p.width < 120 AND p.height < 120 AND (p.length + p.width + p.height) < 260 AND p.weight < 25 THEN 
									'Cumple'
								ELSE 
									'No Cumple'
								END AS validacion,
	
								ROUND((( p.width * p.height * p.length )/ 5000 ), 4 ) AS 'pv',
								ROUND(((p.length/100)*(p.width/100)*(p.height/100)),4) as 'cbm_unitario',
								(SELECT x.cpp1 FROM ver4_0_product_avg_cost as x WHERE x.product_id = p.product_id ORDER BY x.date_created DESC LIMIT 1) as 'cpp1',
								m.price,
								m.base_price,
								p.is_kit
	
	
							FROM mu_v_meliitems AS m
							LEFT JOIN product AS p ON p.seller_sku = m.seller_custom_field 
							/*CATEGORIAS*/
							LEFT JOIN (
								SELECT
									zpc.product_id,
									zpc.z_folio_category,
									zc.category_name
								FROM
									z_product_category as zpc
								INNER JOIN z_category as zc on zc.z_folio_category = zpc.z_folio_category
							) as cat on cat.product_id = p.product_id
							/*SUB CATEGOERIAS*/
							LEFT JOIN (
								SELECT
									zps.product_id,
									zps.z_folio_subcategory,
									zs.subcategory_name 
								FROM
									z_product_subcategory AS zps
								INNER JOIN z_subcategory AS zs ON zs.z_folio_subcategory = zps.z_folio_subcategory
							) as sub on sub.product_id = p.product_id
							LEFT JOIN brands as brand on brand.official_store_id = p.brand_id

							/*VENTAS SEMANALES*/
							LEFT JOIN (

								SELECT 
								sod.product_id,
								SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 1 WEEK 
										THEN sod.quantity ELSE 0 END) AS 'last_week',
								SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 2 WEEK 
									  AND sod.date_add < CURDATE() - INTERVAL 1 WEEK 
										THEN sod.quantity ELSE 0 END) AS 'two_weeks_ago',
								SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 3 WEEK 
									  AND sod.date_add < CURDATE() - INTERVAL 2 WEEK 
										THEN sod.quantity ELSE 0 END) AS 'three_weeks_ago',
								SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 4 WEEK 
									  AND sod.date_add < CURDATE() - INTERVAL 3 WEEK 
										THEN sod.quantity ELSE 0 END) AS 'four_weeks_ago',
									(SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 1 WEEK 
										THEN sod.quantity ELSE 0 END) +
								SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 2 WEEK 
									  AND sod.date_add < CURDATE() - INTERVAL 1 WEEK 
										THEN sod.quantity ELSE 0 END)) / 2 AS 'average_last_two_weeks',
									(SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 1 WEEK 
										THEN sod.quantity ELSE 0 END) +
								SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 2 WEEK 
									  AND sod.date_add < CURDATE() - INTERVAL 1 WEEK 
										THEN sod.quantity ELSE 0 END) +
								SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 3 WEEK 
									  AND sod.date_add < CURDATE() - INTERVAL 2 WEEK 
										THEN sod.quantity ELSE 0 END) +
								SUM(CASE 
									WHEN sod.date_add >= CURDATE() - INTERVAL 4 WEEK 
									  AND sod.date_add < CURDATE() - INTERVAL 3 WEEK 
										THEN sod.quantity ELSE 0 END)) / 4 AS 'average_last_four_weeks',
						
								  (
										SELECT SUM(sod_inner.quantity)
										FROM sale_order_detail AS sod_inner
										INNER JOIN sale_order_header AS soh_inner 
												ON soh_inner.sale_order_id = sod_inner.sale_order_id
										WHERE 
												sod_inner.sale_order_status_id IN (1,2,6,8,11,12)
												AND soh_inner.sale_order_type_id IN (1,3)
												AND sod_inner.date_add >= CURDATE() - INTERVAL 4 WEEK
												AND soh_inner.customer_id != 27
												AND sod_inner.product_id = sod.product_id
								) as 'sum_rest',
								SUM(CASE WHEN sod.date_add >= CURDATE() - INTERVAL 4 WEEK THEN sod.quantity ELSE 0 END) AS 'sum_meli',

								(
									SUM(CASE WHEN sod.date_add >= CURDATE() - INTERVAL 4 WEEK THEN sod.quantity ELSE 0 END) * 100 / ( SUM(CASE WHEN sod.date_add >= CURDATE() - INTERVAL 4 WEEK THEN sod.quantity ELSE 0 END) + IFNULL(( SELECT SUM(sod_inner.quantity)
											FROM sale_order_detail AS sod_inner
											INNER JOIN sale_order_header AS soh_inner 
													ON soh_inner.sale_order_id = sod_inner.sale_order_id
											WHERE 
													sod_inner.sale_order_status_id IN (1,2,6,8,11,12)
													AND soh_inner.sale_order_type_id IN (1,3)
													AND sod_inner.date_add >= CURDATE() - INTERVAL 4 WEEK
													AND soh_inner.customer_id != 27
													AND sod_inner.product_id = sod.product_id),0))
								) as 'percent_meli'				
				
						
								FROM sale_order_detail as sod
								INNER JOIN  sale_order_header as soh on soh.sale_order_id = sod.sale_order_id
								WHERE sod.sale_order_status_id IN (1,2,6,8,11,12) AND soh.sale_order_type_id IN (1,3)
								AND sod.date_add>=CURDATE() - INTERVAL 4 WEEK  AND soh.customer_id = 27
								GROUP BY sod.product_id
							) as c on c.product_id = p.product_id

							/*INVENTARIO TOTAL*/
							LEFT JOIN (
								SELECT
								pl.product_id,
								SUM(CASE WHEN pl.location_id = 4 THEN pl.quantity ELSE 0 END) as 'InvSydarex',
								SUM(CASE WHEN pl.location_id = 430 THEN pl.quantity ELSE 0 END) as 'InvSydarex2',
								SUM(CASE WHEN pl.location_id = 398 THEN pl.quantity ELSE 0 END) as 'InvCTI'
	
							FROM
								product_location as pl 
							GROUP BY pl.product_id

							) as d on d.product_id = p.product_id
							/*VENTAS PENDIENTES*/
							LEFT JOIN (
							SELECT
									z.product_id,
									sum( `z`.`quantity` )  as 'quantity_pending'
								FROM
									`sale_order_detail` `z` 
								INNER JOIN sale_order_header as soh on (soh.sale_order_id = z.sale_order_id)
								WHERE
									`z`.`sale_order_status_id` = '1' 
									and soh.sale_order_type_id in (1,2,4,5)
									AND (`z`.`date_add` >= ( curdate() - INTERVAL 15 DAY ))
								GROUP BY z.product_id
							) as sumpending on (sumpending.product_id = p.`product_id` )
							/*VALIDCION IS FULFILLMENT*/
							LEFT JOIN (
								SELECT 
									p.product_id,
									m.shipping_logistic_type
								FROM mu_v_meliitems AS m
								LEFT JOIN product AS p ON p.seller_sku = m.seller_custom_field 
								WHERE m.shipping_logistic_type = 'fulfillment'
								GROUP BY p.product_id
							) as isfba on isfba.product_id = p.product_id
							WHERE m.shipping_logistic_type <> 'fulfillment' AND m.last_updated>='2024-01-01' AND isfba.shipping_logistic_type IS NULL;"
        ' @meliCoberturaMax is used in StockIdeal and in the StockIdeal-versus-InvTotalxTecho test
        ' inside StockMaximoAcotado and the three columns copied from it. It is also the
        ' SobreStock threshold of AlertaStock. One named parameter serves every occurrence.
        ' Example: FD 8 with a value of 6 gives StockIdeal ROUND(48,0) = 48. A value of 0 makes
        ' StockIdeal 0, so StockMaximoAcotado becomes the smaller of 0 and InvTotalxTecho.
        cmd.Parameters.AddWithValue("@meliCoberturaMax", meliCoberturaMax)
        ' @meliReorden is read only by Envio. Envio keeps Envio_1 when Weeks is less than or equal
        ' to this value and returns 0 otherwise. No other column depends on it.
        cmd.Parameters.AddWithValue("@meliReorden", meliReorden)
        ' Only the first table of the returned DataSet is used, both for the row count and, at the
        ' end, as the grid's data source.
        Dim result As DataSet = ModelMain._GetDataSet(cmd, "ds_resultlist")
        ' This counts query rows, not products. The category and subcategory joins are plain row
        ' joins, so a product with two category rows and two subcategory rows yields four rows. A
        ' product sold through several non-fulfillment listings also appears once per listing.
        Dim totalRows As Integer = result.Tables(0).Rows.Count
        ' With no rows the method returns here, leaving the grid with no columns and no data.
        If totalRows <= 0 Then
            ' The caption is set before the message box, so it already reads zero while the dialog
            ' is open.
            GroupBox2.Text = "Resultados: 0"
            ' MsgBox is modal, so the method waits here until the user closes the dialog. The
            ' Critical style only chooses the icon.
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If
        ' The count is concatenated as text; for example, 137 rows give "Resultado: 137
        ' registros". No columns exist until the steps below, which is why the zero-row path above
        ' leaves the grid without any.
        GroupBox2.Text = "Resultado: " & totalRows & " registros"
        ' With automatic generation off, only the columns defined below are shown.
        ' quantity_pending has no column, so it feeds the formulas but is not displayed.
        DataGridView1.AutoGenerateColumns = False
        ' ColumnCount creates 44 text columns at indices 0..43. Inserting the checkbox at 0 shifts
        ' them to 1..44, which is why the field setup below runs from 1 to 44. Adding a field
        ' means raising this count too, or its index will not exist.
        DataGridView1.ColumnCount = 44
        ' The checkbox column has no DataPropertyName, so its ticks live only in the grid cells
        ' and never reach the bound table. The Columns.Clear at the start of the next search
        ' discards them.
        Dim checkBoxColumn As New DataGridViewCheckBoxColumn()
        checkBoxColumn.HeaderText = ""
        checkBoxColumn.Width = 25
        ' The name chk lets the column be reached as Columns("chk") without relying on its index.
        checkBoxColumn.Name = "chk"
        ' The insert has to follow the ColumnCount assignment. Setting ColumnCount to 44
        ' afterwards would trim the column set from the end back to 44, dropping the last field
        ' and breaking the 1..44 mapping below.
        DataGridView1.Columns.Insert(0, checkBoxColumn)

        '----- Campos --------
        DataGridView1.Columns(1).Name = "product_id"
        ' This column shows product_id under the header "Sku"; seller_sku is the next column.
        DataGridView1.Columns(1).HeaderText = "Sku"
        ' Binding uses only DataPropertyName, which must name a column of the result table, or the
        ' cells stay blank. Name is what Columns("product_id") looks up, and HeaderText is only
        ' the caption. product_id comes from the product table, so it is empty for a listing with
        ' no matching product.
        DataGridView1.Columns(1).DataPropertyName = "product_id"
        ' DisplayedCells sizes the column to its header and to the rows currently on screen, so
        ' widths can change as the user scrolls.
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        ' Every data column is set ReadOnly. The checkbox column gets no ReadOnly setting here, so
        ' it is the one column left for user input.
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).Visible = True

        ' seller_sku is the product table's value. The product was matched through the listing's
        ' seller_custom_field, so the two hold the same text whenever a product was found.
        DataGridView1.Columns(2).Name = "seller_sku"
        DataGridView1.Columns(2).HeaderText = "SellerSku"
        DataGridView1.Columns(2).DataPropertyName = "seller_sku"
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        ' item_id comes from the listing view itself, so it is filled even when no product
        ' matched.
        DataGridView1.Columns(3).Name = "item_id"
        DataGridView1.Columns(3).HeaderText = "MLM"
        DataGridView1.Columns(3).DataPropertyName = "item_id"
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(3).ReadOnly = True

        ' Because of the WHERE filter, this column never holds 'fulfillment' or NULL.
        DataGridView1.Columns(4).Name = "shipping_logistic_type"
        DataGridView1.Columns(4).HeaderText = "FulfillmentChannel"
        DataGridView1.Columns(4).DataPropertyName = "shipping_logistic_type"
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(4).ReadOnly = True

        ' meli_status is the listing view's status field renamed in the SELECT.
        DataGridView1.Columns(5).Name = "meli_status"
        DataGridView1.Columns(5).HeaderText = "MeliEstatus"
        DataGridView1.Columns(5).DataPropertyName = "meli_status"
        DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(5).ReadOnly = True

        ' REPLACE turns each comma in the name into a space, so "A,B" is shown as "A B".
        ' Categories come from the product-category link table joined to the category table.
        DataGridView1.Columns(6).Name = "category_name"
        DataGridView1.Columns(6).HeaderText = "Categoria"
        DataGridView1.Columns(6).DataPropertyName = "category_name"
        DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(6).ReadOnly = True

        ' The subcategory is joined the same way, with commas also replaced by spaces. Because the
        ' join is LEFT, a product without a subcategory row still appears, with this cell empty.
        DataGridView1.Columns(7).Name = "subcategory_name"
        DataGridView1.Columns(7).HeaderText = "SubCategoria"
        DataGridView1.Columns(7).DataPropertyName = "subcategory_name"
        DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(7).ReadOnly = True

        ' Marca comes from brands, matched by official_store_id against the product's brand_id. A
        ' missing match leaves it empty.
        DataGridView1.Columns(8).Name = "brand"
        DataGridView1.Columns(8).HeaderText = "Marca"
        DataGridView1.Columns(8).DataPropertyName = "brand"
        DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(8).ReadOnly = True

        ' The weekly buckets come only from orders whose customer_id is 27, with the listed status
        ' and order-type ids. four_weeks_ago sums quantities with date_add from CURDATE() minus 4
        ' weeks up to, but not including, CURDATE() minus 3 weeks.
        DataGridView1.Columns(9).Name = "four_weeks_ago"
        DataGridView1.Columns(9).HeaderText = "FourWeeksAgo"
        DataGridView1.Columns(9).DataPropertyName = "four_weeks_ago"
        DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(9).ReadOnly = True
        ' four_weeks_ago is hidden but still feeds average_last_four_weeks and therefore FD.
        DataGridView1.Columns(9).Visible = False

        ' three_weeks_ago covers CURDATE() minus 3 weeks up to, but not including, CURDATE() minus
        ' 2 weeks. A product with no qualifying orders has no row in that subquery, and IFNULL
        ' shows 0.
        DataGridView1.Columns(10).Name = "three_weeks_ago"
        DataGridView1.Columns(10).HeaderText = "ThreeWeeksAgo"
        DataGridView1.Columns(10).DataPropertyName = "three_weeks_ago"
        DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(10).ReadOnly = True

        ' two_weeks_ago covers CURDATE() minus 2 weeks up to, but not including, CURDATE() minus 1
        ' week.
        DataGridView1.Columns(11).Name = "two_weeks_ago"
        DataGridView1.Columns(11).HeaderText = "TwoWeeksAgo"
        DataGridView1.Columns(11).DataPropertyName = "two_weeks_ago"
        DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(11).ReadOnly = True

        ' last_week has no upper bound. It includes today and any row dated after today, as long
        ' as date_add is on or after CURDATE() minus 1 week.
        DataGridView1.Columns(12).Name = "last_week"
        DataGridView1.Columns(12).HeaderText = "LastWeek"
        DataGridView1.Columns(12).DataPropertyName = "last_week"
        DataGridView1.Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(12).ReadOnly = True

        ' The average is (last_week + two_weeks_ago) / 2. For example, 10 and 6 give 8. It is one
        ' of the two candidates FD chooses from.
        DataGridView1.Columns(13).Name = "average_last_two_weeks"
        DataGridView1.Columns(13).HeaderText = "AVGLastTwoWeeks"
        DataGridView1.Columns(13).DataPropertyName = "average_last_two_weeks"
        DataGridView1.Columns(13).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(13).ReadOnly = True

        ' The average is the four buckets summed and divided by 4. For example, 10, 6, 4 and 0
        ' give 5. A week with no sales still counts in the divisor.
        DataGridView1.Columns(14).Name = "average_last_four_weeks"
        DataGridView1.Columns(14).HeaderText = "AVGLastFourWeeks"
        DataGridView1.Columns(14).DataPropertyName = "average_last_four_weeks"
        DataGridView1.Columns(14).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(14).ReadOnly = True

        ' sum_rest sums the same product's quantities over the last 4 weeks with the same status
        ' and type ids, but for every customer_id other than 27. A product without such orders
        ' shows 0.
        DataGridView1.Columns(15).Name = "sum_rest"
        DataGridView1.Columns(15).HeaderText = "SumRest"
        DataGridView1.Columns(15).DataPropertyName = "sum_rest"
        DataGridView1.Columns(15).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(15).ReadOnly = True
        DataGridView1.Columns(15).Visible = True

        ' sum_meli is the 4-week total for customer_id 27. It always equals the four weekly
        ' buckets added together, because the subquery's WHERE already limits rows to those 4
        ' weeks.
        DataGridView1.Columns(16).Name = "sum_meli"
        DataGridView1.Columns(16).HeaderText = "SumMeli"
        DataGridView1.Columns(16).DataPropertyName = "sum_meli"
        DataGridView1.Columns(16).ReadOnly = True
        DataGridView1.Columns(16).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        ' percent_meli is sum_meli * 100 / (sum_meli + sum_rest), with a missing sum_rest taken as
        ' 0. For example, 30 and 70 give 30. A product with no customer-27 sales has no row in the
        ' subquery and shows 0.
        DataGridView1.Columns(17).Name = "percent_meli"
        DataGridView1.Columns(17).HeaderText = "%Meli"
        DataGridView1.Columns(17).DataPropertyName = "percent_meli"
        DataGridView1.Columns(17).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(17).ReadOnly = True

        ' Techo clamps percent_meli to the range 15 to 50. For example, 62 becomes 50, 8 becomes
        ' 15 and 30 stays 30. A product with no customer-27 sales therefore gets 15.
        DataGridView1.Columns(18).Name = "Techo"
        DataGridView1.Columns(18).HeaderText = "Techo"
        DataGridView1.Columns(18).DataPropertyName = "Techo"
        DataGridView1.Columns(18).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(18).ReadOnly = True

        DataGridView1.Columns(19).Name = "InvFBM"
        DataGridView1.Columns(19).HeaderText = "InvFBM"
        DataGridView1.Columns(19).DataPropertyName = "InvFBM"
        DataGridView1.Columns(19).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(19).ReadOnly = True

        ' FD takes the four-week average when the two-week average is not above it (and InvFBM is
        ' 0 or less); otherwise it takes the two-week average. A null or non-positive choice
        ' becomes 1. Examples: averages 8 and 5 give 8; 3 and 5 give 5; no sales give 1. A product
        ' without sales therefore still gets a StockIdeal equal to meliCoberturaMax rounded.
        DataGridView1.Columns(20).Name = "FD"
        DataGridView1.Columns(20).HeaderText = "FD"
        DataGridView1.Columns(20).DataPropertyName = "FD"
        DataGridView1.Columns(20).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(20).ReadOnly = True
        ' FD is hidden; its effect shows through StockIdeal, which is FD times meliCoberturaMax.
        DataGridView1.Columns(20).Visible = False

        ' Weeks is InvFBM divided by the same average FD chooses. That divisor is replaced by 1
        ' whenever it would be null or non-positive, so the division never hits zero.
        DataGridView1.Columns(21).Name = "Weeks"
        DataGridView1.Columns(21).HeaderText = "Weeks"
        DataGridView1.Columns(21).DataPropertyName = "Weeks"
        DataGridView1.Columns(21).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(21).ReadOnly = True

        ' Meses is Weeks divided by 4.3, using the same chosen average as Weeks.
        DataGridView1.Columns(22).Name = "Meses"
        DataGridView1.Columns(22).HeaderText = "Meses"
        DataGridView1.Columns(22).DataPropertyName = "Meses"
        DataGridView1.Columns(22).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(22).ReadOnly = True

        ' StockIdeal is ROUND(FD * meliCoberturaMax, 0). For example, 5 * 1.3 = 6.5 rounds to 7,
        ' and 8 * 2.5 gives 20.
        DataGridView1.Columns(23).Name = "StockIdeal"
        DataGridView1.Columns(23).HeaderText = "StockIdeal"
        DataGridView1.Columns(23).DataPropertyName = "StockIdeal"
        DataGridView1.Columns(23).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(23).ReadOnly = True

        ' InvTotal adds InvSydarex, InvSydarex2 and InvCTI, each taken as 0 when missing. A
        ' product with no product_location rows shows 0.
        DataGridView1.Columns(24).Name = "InvTotal"
        DataGridView1.Columns(24).HeaderText = "InvTotal"
        DataGridView1.Columns(24).DataPropertyName = "InvTotal"
        DataGridView1.Columns(24).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(24).ReadOnly = True

        ' InvTotalxTecho is ROUND((InvTotal + InvFBM - quantity_pending) * Techo / 100, 0). The
        ' factors are .5 above 50 percent and .15 below 15 percent. For example, InvTotal 200,
        ' pending 20 and percent_meli 30 give 180 * 0.30 = 54. When pending exceeds stock, the
        ' result is negative.
        DataGridView1.Columns(25).Name = "InvTotalxTecho"
        DataGridView1.Columns(25).HeaderText = "InvTotalxTecho"
        DataGridView1.Columns(25).DataPropertyName = "InvTotalxTecho"
        DataGridView1.Columns(25).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(25).ReadOnly = True
        DataGridView1.Columns(25).Visible = True

        ' StockMaximoAcotado is the smaller of the two figures: FD * meliCoberturaMax when the
        ' rounded StockIdeal is below InvTotalxTecho, otherwise InvTotalxTecho, rounded to whole
        ' units. For example, StockIdeal 48 against 54 gives 48; against 30 it gives 30. On a tie,
        ' InvTotalxTecho is used, which has the same value.
        DataGridView1.Columns(26).Name = "StockMaximoAcotado"
        DataGridView1.Columns(26).HeaderText = "StockMaximoAcotado"
        DataGridView1.Columns(26).DataPropertyName = "StockMaximoAcotado"
        DataGridView1.Columns(26).ReadOnly = True
        DataGridView1.Columns(26).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        ' RestaAcotadoFBA is StockMaximoAcotado minus InvFBM. It can be negative when
        ' InvTotalxTecho is negative.
        DataGridView1.Columns(27).Name = "RestaAcotadoFBA"
        DataGridView1.Columns(27).HeaderText = "RestaAcotadoFBA"
        DataGridView1.Columns(27).DataPropertyName = "RestaAcotadoFBA"
        DataGridView1.Columns(27).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(27).ReadOnly = True

        ' Envio_1 keeps RestaAcotadoFBA when it is above 0 and shows 0 otherwise. For example, 48
        ' stays 48, while -12 becomes 0.
        DataGridView1.Columns(28).Name = "Envio_1"
        DataGridView1.Columns(28).HeaderText = "Envio_1"
        DataGridView1.Columns(28).DataPropertyName = "Envio_1"
        DataGridView1.Columns(28).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(28).ReadOnly = True

        ' Envio repeats Envio_1 only when Weeks is at or below meliReorden; otherwise it is 0.
        DataGridView1.Columns(29).Name = "Envio"
        DataGridView1.Columns(29).HeaderText = "Envio"
        DataGridView1.Columns(29).DataPropertyName = "Envio"
        DataGridView1.Columns(29).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(29).ReadOnly = True


        ' The tests run in order. Weeks above meliCoberturaMax gives SobreStock; exactly 0 gives
        ' SinStock; below 4.5 gives PocoStock; anything else gives OK. Because SobreStock is
        ' tested first, a negative meliCoberturaMax with Weeks 0 yields SobreStock rather than
        ' SinStock.
        DataGridView1.Columns(30).Name = "AlertaStock"
        DataGridView1.Columns(30).HeaderText = "AlertaStock"
        DataGridView1.Columns(30).DataPropertyName = "AlertaStock"
        DataGridView1.Columns(30).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(30).ReadOnly = True
        ' AlertaStock is computed by the query but hidden in the grid.
        DataGridView1.Columns(30).Visible = False

        ' The three inventory columns are sums over product_location for location_id 4, 430 and
        ' 398 respectively, grouped per product. Rows at other locations are ignored, and a
        ' product with no rows shows 0 in each.
        DataGridView1.Columns(31).Name = "InvSydarex"
        DataGridView1.Columns(31).HeaderText = "InvSydarex"
        DataGridView1.Columns(31).DataPropertyName = "InvSydarex"
        DataGridView1.Columns(31).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(31).ReadOnly = True

        DataGridView1.Columns(32).Name = "InvSydarex2"
        DataGridView1.Columns(32).HeaderText = "InvSydarex2"
        DataGridView1.Columns(32).DataPropertyName = "InvSydarex2"
        DataGridView1.Columns(32).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(32).ReadOnly = True

        DataGridView1.Columns(33).Name = "InvCTI"
        DataGridView1.Columns(33).HeaderText = "InvCTI"
        DataGridView1.Columns(33).DataPropertyName = "InvCTI"
        DataGridView1.Columns(33).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(33).ReadOnly = True

        ' Length, width and height come straight from the product table. They feed validacion, pv
        ' and cbm_unitario, which treat them on the same per-unit scale.
        DataGridView1.Columns(34).Name = "length"
        DataGridView1.Columns(34).HeaderText = "Length"
        DataGridView1.Columns(34).DataPropertyName = "length"
        DataGridView1.Columns(34).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(34).ReadOnly = True

        DataGridView1.Columns(35).Name = "width"
        DataGridView1.Columns(35).HeaderText = "Width"
        DataGridView1.Columns(35).DataPropertyName = "width"
        DataGridView1.Columns(35).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(35).ReadOnly = True

        DataGridView1.Columns(36).Name = "height"
        DataGridView1.Columns(36).HeaderText = "Height"
        DataGridView1.Columns(36).DataPropertyName = "height"
        DataGridView1.Columns(36).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(36).ReadOnly = True
        DataGridView1.Columns(36).Visible = True

        ' weight is compared against 25 in validacion and is not used in pv.
        DataGridView1.Columns(37).Name = "weight"
        DataGridView1.Columns(37).HeaderText = "Weight"
        DataGridView1.Columns(37).DataPropertyName = "weight"
        DataGridView1.Columns(37).ReadOnly = True
        DataGridView1.Columns(37).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        ' pv is ROUND(width * height * length / 5000, 4). For example, 50 x 40 x 30 gives 60000 /
        ' 5000 = 12.
        DataGridView1.Columns(38).Name = "pv"
        DataGridView1.Columns(38).HeaderText = "PesoVolumetrico"
        DataGridView1.Columns(38).DataPropertyName = "pv"
        DataGridView1.Columns(38).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(38).ReadOnly = True

        ' cbm_unitario divides each dimension by 100 before multiplying, rounded to 4 decimals.
        ' For example, 50 x 40 x 30 gives 0.5 * 0.4 * 0.3 = 0.06.
        DataGridView1.Columns(39).Name = "cbm_unitario"
        DataGridView1.Columns(39).HeaderText = "cbm_unitario"
        DataGridView1.Columns(39).DataPropertyName = "cbm_unitario"
        DataGridView1.Columns(39).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(39).ReadOnly = True

        ' cpp1 is taken from the product's most recent row in the average-cost table, ordered by
        ' date_created descending. It is empty when the product has no such row.
        DataGridView1.Columns(40).Name = "cpp1"
        DataGridView1.Columns(40).HeaderText = "cpp1"
        DataGridView1.Columns(40).DataPropertyName = "cpp1"
        DataGridView1.Columns(40).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(40).ReadOnly = True

        ' price and base_price come from the listing view, so they describe the listing and not
        ' the product.
        DataGridView1.Columns(41).Name = "price"
        DataGridView1.Columns(41).HeaderText = "Price"
        DataGridView1.Columns(41).DataPropertyName = "price"
        DataGridView1.Columns(41).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(41).ReadOnly = True

        DataGridView1.Columns(42).Name = "base_price"
        DataGridView1.Columns(42).HeaderText = "BasePrice"
        DataGridView1.Columns(42).DataPropertyName = "base_price"
        DataGridView1.Columns(42).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(42).ReadOnly = True

        ' is_kit is shown as the product table stores it and is not used in any computed column.
        DataGridView1.Columns(43).Name = "is_kit"
        DataGridView1.Columns(43).HeaderText = "IsKit"
        DataGridView1.Columns(43).DataPropertyName = "is_kit"
        DataGridView1.Columns(43).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(43).ReadOnly = True

        ' Although validacion sits next to weight in the SELECT, it is shown last because binding
        ' goes by name, not by position. It reads Cumple only when length, width and height are
        ' each under 120, their sum is under 260 and weight is under 25. For example, 100 x 50 x
        ' 40 at weight 10 passes; 100 x 100 x 70 fails on the 270 sum. Any null dimension gives No
        ' Cumple.
        DataGridView1.Columns(44).Name = "validacion"
        DataGridView1.Columns(44).HeaderText = "Validacion"
        DataGridView1.Columns(44).DataPropertyName = "validacion"
        DataGridView1.Columns(44).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(44).ReadOnly = True

        ' The table is bound last, after every DataPropertyName is assigned, so each column picks
        ' up its field when the data arrives.
        DataGridView1.DataSource = result.Tables(0)
    End Sub
End Class
