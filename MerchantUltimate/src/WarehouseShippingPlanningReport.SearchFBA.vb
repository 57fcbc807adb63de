Partial Class WarehouseShippingPlanningReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the planning query for the fixed customer and supplier and rebuilds the grid from the
    ''' result. All coverage and shipment arithmetic happens in SQL, and this routine only reads the
    ''' two inputs and lays out the columns.
    ''' </summary>
    Private Sub _SearchFBA()
        ' A fresh command is built on each search, so parameters from an earlier run never carry
        ' over when @vCobertura and @vReorden are added further down.
        Dim _ModelCommand As New MySqlConnector.MySqlCommand
        Dim _Dataset As DataSet
        ' Stays 0 unless the query returns rows, and that count alone decides whether the grid is
        ' rebuilt or the empty-result message is shown.
        Dim _RowCount As Integer = 0

        '---LIMPIAMOS LAS COLUMAS DEL GRID.
        Me.DataGridView1.Columns.Clear()
        ' Columns are cleared and the binding dropped first, so a second search does not stack a
        ' new set of 53 columns on the old ones. When the result is empty, the grid stays blank.
        Me.DataGridView1.DataSource = Nothing

        ' Both values are in weeks. The coverage multiplies weekly demand and is also compared
        ' with Weeks, and the reorder value is compared with Weeks.
        Dim vCobertura As Decimal
        ' Declared next to vCobertura because both are read from the Amazon setting boxes that
        ' Button3 saves to m_configuration, so the search uses whatever the boxes show, saved or
        ' not.
        Dim vReorden As Decimal

        ' CDec throws when a box is empty or not a number, before any query runs. The text is
        ' parsed with the current culture.
        vCobertura = CDec(AZCoberturaMaxTxt.Text)
        ' Only the Envio column uses this value, so changing it does not affect StockMaximoAcotado
        ' or Envio_1.
        vReorden = CDec(AZReordenTxt.Text)


        ' Each derived column repeats the full expressions of the columns it builds on, because
        ' MySQL cannot reuse a select-list alias inside the same select list. A change to FD,
        ' Techo, StockIdeal or InvTotalxTecho must be made in every copy, in StockMaximoAcotado,
        ' RestaAcotadoFBA, Envio_1, Envio and AlertaStock alike, or the columns stop agreeing.
        _ModelCommand.CommandText = "SELECT
								p.product_id,
								IFNULL(b.correct_seller_sku,az.sku) as 'seller_sku',
								az.sku as 'sku_amazon',
								az.fulfillment_channel,
								/*b.correct_seller_sku,*/
								az.asin,
								az.fnsku,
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
								IFNULL(c.sum_amazon,0) as 'sum_amazon',
								IFNULL(c.percent_amazon,0) as 'percent_amazon',
	
								CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 50
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 15
								ELSE 	IFNULL(c.percent_amazon,0) END as 'Techo',
	
								IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) as 'InvFBA',
	
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END as 'FD',
		
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END as 'Weeks',
		
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN (IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks)))/4.3
									ELSE (IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)))/4.3 END as 'Meses',
		
								ROUND((CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura,0) as 'StockIdeal',
	
								(d.InvSydarex+d.InvSydarex2+d.InvCTI) as 'InvTotal',
	
								(IFNULL(fiscal.InvFiscal_SYDAREX,0)+IFNULL(fiscal.InvFiscal_SYDAREX2,0)+IFNULL(fiscal.InvFiscal_CTI,0)) as 'InvFiscalTotal',
	
								IFNULL(sumpending.quantity_pending,0) as 'quantity_pending',
	
	
								ROUND(CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END,0) as 'InvTotalxTecho',
	
	
								ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura) 
									ELSE (ROUND(CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END,0))
								END,0) AS 'StockMaximoAcotado',
	
	
							 (ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura) 
									ELSE (ROUND(CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END,0))
								END,0)) - IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)
							 as 'RestaAcotadoFBA',
	
	
								CASE WHEN 
								/*SI RestaAcotadoFBA>0 = RestaAcotadoFBA SINO 0*/
								(
								(ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura) 
									ELSE (ROUND(CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END,0))
								END,0)) - IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)
								)>0 THEN 
								(
	
								(ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura) 
									ELSE (ROUND(CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END,0))
								END,0)) - IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)
	
								) ELSE 0 
	
								END AS 'Envio_1',
	
								/*SI WEEKS<=6.5 = ENVIO_1 SINO = 0*/
								CASE WHEN 
								(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END)<=@vReorden 
								) THEN (
								CASE WHEN 
								/*SI RestaAcotadoFBA>0 = RestaAcotadoFBA SINO 0*/
								(
								(ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura) 
									ELSE (ROUND(CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END,0))
								END,0)) - IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)
								)>0 THEN 
								(
	
								(ROUND(CASE WHEN 
								ROUND(
								(CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura,0
								)<ROUND((
								CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END
								),0) THEN ((
									CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END) * @vCobertura) 
									ELSE (ROUND(CASE WHEN (IFNULL(c.percent_amazon,0)>50) THEN 
									IFNULL(((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.5),0)
								WHEN (IFNULL(c.percent_amazon,0)<15) THEN 
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) *.15,0)
								ELSE
									IFNULL((d.InvSydarex+d.InvSydarex2+d.InvCTI+IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)-IFNULL(sumpending.quantity_pending,0)) * (IFNULL(c.percent_amazon,0)/100),0)
								END,0))
								END,0)) - IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0)
	
								) ELSE 0 
	
								END
								) ELSE 0
								END AS 'Envio',
	
	
								CASE WHEN 
								(
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END
								)>@vCobertura THEN 'SobreStock'
								WHEN 
								(
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END
								) = 0 THEN 'SinStock'
								WHEN
								(
								CASE 
									WHEN IFNULL(c.average_last_two_weeks,0)<=IFNULL(c.average_last_four_weeks,0) AND ((SELECT IFNULL(fbah.Fulfillable,0) FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1)<=0) 
									THEN IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_four_weeks IS NULL,1,IF(c.average_last_four_weeks<=0,1,c.average_last_four_weeks))
									ELSE IFNULL((SELECT fbah.Fulfillable FROM fba_inventory_handler as fbah WHERE fbah.ASIN = az.ASIN ORDER BY fbah.date_created DESC LIMIT 1),0) / IF(c.average_last_two_weeks IS NULL,1,IF(c.average_last_two_weeks<=0,1,c.average_last_two_weeks)) END
								)<4.5 THEN 'PocoStock'
								ELSE
									'OK'
								END 'AlertaStock',
	
		
								d.InvSydarex,
								d.InvSydarex2,
								d.InvCTI,
								p.length,
								p.width,
								p.height,
								p.weight,
								ROUND((( p.width * p.height * p.length )/ 5000 ), 4 ) AS 'pv',
								ROUND(((p.length/100)*(p.width/100)*(p.height/100)),4) as 'cbm_unitario',
								(SELECT x.cpp1 FROM ver4_0_product_avg_cost as x WHERE x.product_id = p.product_id ORDER BY x.date_created DESC LIMIT 1) as 'cpp1',
								az.price,
								az.product_id as 'EAN_AMZ',
								p.codebar as 'EAN_FENVEVIA',
								IF(az.product_id = p.codebar, 'IGUALES', 'DIFERENTES') AS 'Etiquetas',
								p.is_kit,
								az.buybox,
								az.referral_fee,
								az.fba_fees,
								az.total_fees_estimate,
								az.reception_warehouse
	
	
							FROM
								m_amazonitems az
							LEFT JOIN (

								SELECT
									rel.wrong_seller_sku,
									rel.correct_seller_sku 
								FROM
									tblSellerskuRel AS rel 
								WHERE rel.customer_id = 53

							) as b on b.wrong_seller_sku = az.sku
							LEFT JOIN product as p on p.seller_sku = IFNULL(b.correct_seller_sku,az.sku)
							LEFT JOIN brands as brand on brand.official_store_id = p.brand_id
							/*VENTAS X SEMANA DEL AÑO*/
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
												AND soh_inner.customer_id != 53
												AND sod_inner.product_id = sod.product_id
								) as 'sum_rest',
								SUM(CASE WHEN sod.date_add >= CURDATE() - INTERVAL 4 WEEK THEN sod.quantity ELSE 0 END) AS 'sum_amazon',

								(
									SUM(CASE WHEN sod.date_add >= CURDATE() - INTERVAL 4 WEEK THEN sod.quantity ELSE 0 END) * 100 / ( SUM(CASE WHEN sod.date_add >= CURDATE() - INTERVAL 4 WEEK THEN sod.quantity ELSE 0 END) + IFNULL(( SELECT SUM(sod_inner.quantity)
											FROM sale_order_detail AS sod_inner
											INNER JOIN sale_order_header AS soh_inner 
													ON soh_inner.sale_order_id = sod_inner.sale_order_id
											WHERE 
													sod_inner.sale_order_status_id IN (1,2,6,8,11,12)
													AND soh_inner.sale_order_type_id IN (1,3)
													AND sod_inner.date_add >= CURDATE() - INTERVAL 4 WEEK
													AND soh_inner.customer_id != 53
													AND sod_inner.product_id = sod.product_id),0))
								) as 'percent_amazon'				
				
						
								FROM sale_order_detail as sod
								INNER JOIN  sale_order_header as soh on soh.sale_order_id = sod.sale_order_id
								WHERE sod.sale_order_status_id IN (1,2,6,8,11,12) AND soh.sale_order_type_id IN (1,3)
								AND sod.date_add>=CURDATE() - INTERVAL 4 WEEK  AND soh.customer_id = 53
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

							/*INVENTARIOS FISCALES*/
							LEFT JOIN (
									SELECT
										x.product_id,
										SUM(CASE WHEN y.warehouse_id = 33 THEN x.quantity ELSE 0 END) as 'InvFiscal_CTI',
										SUM(CASE WHEN y.warehouse_id = 11 THEN x.quantity ELSE 0 END) as 'InvFiscal_SYDAREX',
										SUM(CASE WHEN y.warehouse_id = 43 THEN x.quantity ELSE 0 END) as 'InvFiscal_SYDAREX2'
									FROM merchantdao.product_location as x
									INNER JOIN merchantdao.mu_v_locationinfo as y on y.location_id = x.location_id
									GROUP BY x.product_id
							) as fiscal on fiscal.product_id = p.product_id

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


							WHERE az.`status` IN ('Active','Inactive') AND p.supplier_id = 86"

        ' Every @vCobertura in the query gets this one value. It multiplies FD in StockIdeal and
        ' in the bounded-stock expressions, and AlertaStock compares Weeks with it. With FD 10 and
        ' a coverage of 8, StockIdeal is ROUND(10 × 8, 0) = 80.
        _ModelCommand.Parameters.AddWithValue("@vCobertura", vCobertura)
        ' @vReorden appears only in the Envio test Weeks <= @vReorden. A reorder of 4 lets a
        ' product with 3 weeks of FBA stock ship, while a reorder of 2 sets its Envio to 0.
        _ModelCommand.Parameters.AddWithValue("@vReorden", vReorden)
        ' Only the first table of the returned set is read below.
        _Dataset = ModelMain._GetDataSet(_ModelCommand, "ds_resultlist")
        ' The joins to the category and subcategory lists are not grouped, so a product linked to
        ' two categories returns two rows, and this count includes both.
        _RowCount = _Dataset.Tables(0).Rows.Count

        ' With no rows, the grid keeps the empty state set at the top and the user gets a message.
        If _RowCount > 0 Then

            ' The label uses the singular "Resultado" with "registros", while the empty branch
            ' uses "Resultados: 0", so code that parses this text must handle both forms.
            GroupBox2.Text = "Resultado: " & _RowCount & " registros"

            ' Automatic generation is off, so only columns created here are shown. A result column
            ' with no matching DataPropertyName, such as quantity_pending, stays in the table but
            ' has no grid column.
            Me.DataGridView1.AutoGenerateColumns = False
            ' 52 text columns take indices 0 to 51. The check box inserted at 0 shifts them to 1
            ' to 52, which is the range the code below addresses, so the count and the insert must
            ' change together.
            Me.DataGridView1.ColumnCount = 52


            '---DATAGRID STYLO
            Dim CheckBoxColumn1 As New DataGridViewCheckBoxColumn()
            ' The empty header becomes the first field of the CSV header line, because _ExportCSV
            ' writes every column's HeaderText, and each exported row starts with the box's value,
            ' True.
            CheckBoxColumn1.HeaderText = ""
            ' The width is fixed only here. All other columns size themselves from their displayed
            ' cells. The Name chk is what _ExportCSV and both select links look up, so renaming it
            ' breaks them.
            CheckBoxColumn1.Width = 25
            ' The check box has no DataPropertyName, so it is unbound and its ticks are lost on
            ' every search, because the columns are rebuilt.
            CheckBoxColumn1.Name = "chk"

            '#### INSERTA RESUELVE PROBLEMA DE ORDEN DE COULUMNAS DATAGRID #######'
            Me.DataGridView1.Columns.Insert(0, CheckBoxColumn1)

            ' p.product_id is never NULL in the result, because the WHERE filter p.supplier_id =
            ' 86 drops every Amazon item whose sku finds no product row, even though the join is
            ' LEFT.
            Me.DataGridView1.Columns(1).Name = "product_id"
            ' The header reads Sku but the cell holds product_id, and the CSV header also says Sku
            ' for that column.
            Me.DataGridView1.Columns(1).HeaderText = "Sku"
            ' Binding is by name. Each DataPropertyName must match a column alias in the query
            ' exactly, or the column shows empty.
            Me.DataGridView1.Columns(1).DataPropertyName = "product_id"
            ' DisplayedCells sizes from the rows on screen only, so a wider value further down can
            ' be cut off until it is scrolled into view.
            Me.DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            ' Every data column is set ReadOnly, which leaves the unbound check box as the only
            ' cell the user can change.
            Me.DataGridView1.Columns(1).ReadOnly = True
            ' Visible is already True for a new column, so this line keeps the default.
            Me.DataGridView1.Columns(1).Visible = True
            ' seller_sku is IFNULL(correct_seller_sku, az.sku), taken from tblSellerskuRel rows
            ' for customer 53. An Amazon sku X mapped to Y shows Y here and X under SkuAmazon, and
            ' the product join uses Y.
            Me.DataGridView1.Columns(2).Name = "seller_sku"
            Me.DataGridView1.Columns(2).HeaderText = "SellerSku"
            Me.DataGridView1.Columns(2).DataPropertyName = "seller_sku"
            Me.DataGridView1.Columns(2).ReadOnly = True
            Me.DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            ' sku_amazon is the raw m_amazonitems sku, with no remapping, so it differs from
            ' SellerSku only for skus listed in tblSellerskuRel.
            Me.DataGridView1.Columns(3).Name = "sku_amazon"
            Me.DataGridView1.Columns(3).HeaderText = "SkuAmazon"
            Me.DataGridView1.Columns(3).DataPropertyName = "sku_amazon"
            Me.DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(3).ReadOnly = True
            ' fulfillment_channel is shown as stored, and the search does not filter on it. Only
            ' az.status Active or Inactive and the supplier limit which items appear.
            Me.DataGridView1.Columns(4).Name = "fulfillment_channel"
            Me.DataGridView1.Columns(4).HeaderText = "FulfillmentChannel"
            Me.DataGridView1.Columns(4).DataPropertyName = "fulfillment_channel"
            Me.DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(4).ReadOnly = True
            ' This ASIN is also the key that InvFBA, FD, Weeks and every shipment column use to
            ' find the newest fba_inventory_handler snapshot.
            Me.DataGridView1.Columns(5).Name = "asin"
            Me.DataGridView1.Columns(5).HeaderText = "ASIN"
            Me.DataGridView1.Columns(5).DataPropertyName = "asin"
            Me.DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(5).ReadOnly = True
            ' fnsku comes straight from m_amazonitems and takes part in no calculation.
            Me.DataGridView1.Columns(6).Name = "fnsku"
            Me.DataGridView1.Columns(6).HeaderText = "FNSKU"
            Me.DataGridView1.Columns(6).DataPropertyName = "fnsku"
            Me.DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(6).ReadOnly = True
            ' The query replaces commas in category and subcategory names with spaces, so these
            ' cells never hold a comma when exported to CSV.
            Me.DataGridView1.Columns(7).Name = "category_name"
            Me.DataGridView1.Columns(7).HeaderText = "Categoria"
            Me.DataGridView1.Columns(7).DataPropertyName = "category_name"
            Me.DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(7).ReadOnly = True
            Me.DataGridView1.Columns(8).Name = "subcategory_name"
            Me.DataGridView1.Columns(8).HeaderText = "SubCategoria"
            Me.DataGridView1.Columns(8).DataPropertyName = "subcategory_name"
            Me.DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(8).ReadOnly = True
            ' brand comes from brands matched on official_store_id = p.brand_id. A product with no
            ' match shows an empty cell, and its row is kept.
            Me.DataGridView1.Columns(9).Name = "brand"
            Me.DataGridView1.Columns(9).HeaderText = "Marca"
            Me.DataGridView1.Columns(9).DataPropertyName = "brand"
            Me.DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(9).ReadOnly = True
            ' The sales buckets count only customer 53 orders with status 1, 2, 6, 8, 11 or 12 and
            ' order type 1 or 3. This bucket covers dates from four weeks before today up to, but
            ' not including, three weeks before. It is hidden below, but _ExportCSV still writes
            ' it, because the export loops over every grid column.
            Me.DataGridView1.Columns(10).Name = "four_weeks_ago"
            Me.DataGridView1.Columns(10).HeaderText = "FourWeeksAgo"
            Me.DataGridView1.Columns(10).DataPropertyName = "four_weeks_ago"
            Me.DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(10).ReadOnly = True
            ' Hidden columns stay bound, so their values remain available in each row even though
            ' they are not shown.
            Me.DataGridView1.Columns(10).Visible = False
            ' The buckets are half-open ranges measured from CURDATE, so an order dated exactly
            ' three weeks before today falls here and not in four_weeks_ago.
            Me.DataGridView1.Columns(11).Name = "three_weeks_ago"
            Me.DataGridView1.Columns(11).HeaderText = "ThreeWeeksAgo"
            Me.DataGridView1.Columns(11).DataPropertyName = "three_weeks_ago"
            Me.DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(11).ReadOnly = True
            ' Covers dates from two weeks before today up to, but not including, one week before.
            ' Together with last_week it feeds average_last_two_weeks.
            Me.DataGridView1.Columns(12).Name = "two_weeks_ago"
            Me.DataGridView1.Columns(12).HeaderText = "TwoWeeksAgo"
            Me.DataGridView1.Columns(12).DataPropertyName = "two_weeks_ago"
            Me.DataGridView1.Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(12).ReadOnly = True
            ' last_week has no upper bound. It counts every qualifying order dated from seven days
            ' before today onward, today included.
            Me.DataGridView1.Columns(13).Name = "last_week"
            Me.DataGridView1.Columns(13).HeaderText = "LastWeek"
            Me.DataGridView1.Columns(13).DataPropertyName = "last_week"
            Me.DataGridView1.Columns(13).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(13).ReadOnly = True
            ' The average of last_week and two_weeks_ago. Sales of 8 and 12 give (8 + 12) / 2 =
            ' 10. A product with no customer 53 sales in four weeks shows 0 through IFNULL.
            Me.DataGridView1.Columns(14).Name = "average_last_two_weeks"
            Me.DataGridView1.Columns(14).HeaderText = "AVGLastTwoWeeks"
            Me.DataGridView1.Columns(14).DataPropertyName = "average_last_two_weeks"
            Me.DataGridView1.Columns(14).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(14).ReadOnly = True
            ' The sum of all four buckets divided by 4. Buckets of 8, 12, 14 and 14 give 48 / 4 =
            ' 12. FD compares this value with the two-week average.
            Me.DataGridView1.Columns(15).Name = "average_last_four_weeks"
            Me.DataGridView1.Columns(15).HeaderText = "AVGLastFourWeeks"
            Me.DataGridView1.Columns(15).DataPropertyName = "average_last_four_weeks"
            Me.DataGridView1.Columns(15).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(15).ReadOnly = True
            ' Quantity sold to every customer other than 53 over the same four weeks and with the
            ' same status and type filters. It is computed only for products customer 53 sold in
            ' that window, and otherwise shows 0.
            Me.DataGridView1.Columns(16).Name = "sum_rest"
            Me.DataGridView1.Columns(16).HeaderText = "SumRest"
            Me.DataGridView1.Columns(16).DataPropertyName = "sum_rest"
            Me.DataGridView1.Columns(16).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(16).ReadOnly = True
            Me.DataGridView1.Columns(16).Visible = True
            ' The total for customer 53 over the four weeks, so it always equals the sum of the
            ' four weekly buckets.
            Me.DataGridView1.Columns(17).Name = "sum_amazon"
            Me.DataGridView1.Columns(17).HeaderText = "SumAmazon"
            Me.DataGridView1.Columns(17).DataPropertyName = "sum_amazon"
            Me.DataGridView1.Columns(17).ReadOnly = True
            Me.DataGridView1.Columns(17).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            ' sum_amazon × 100 / (sum_amazon + sum_rest), with a missing sum_rest counted as 0.
            ' Sales of 30 and 70 give 30. A product only customer 53 bought gives 100.
            Me.DataGridView1.Columns(18).Name = "percent_amazon"
            Me.DataGridView1.Columns(18).HeaderText = "%Amz"
            Me.DataGridView1.Columns(18).DataPropertyName = "percent_amazon"
            Me.DataGridView1.Columns(18).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(18).ReadOnly = True
            ' Techo is percent_amazon held between 15 and 50. Values of 8, 30 and 72 become 15, 30
            ' and 50. InvTotalxTecho applies the same limits as the factors .15, the percentage /
            ' 100, and .5.
            Me.DataGridView1.Columns(19).Name = "Techo"
            Me.DataGridView1.Columns(19).HeaderText = "Techo"
            Me.DataGridView1.Columns(19).DataPropertyName = "Techo"
            Me.DataGridView1.Columns(19).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(19).ReadOnly = True
            ' The Fulfillable value of the newest snapshot for the ASIN, ordered by date_created.
            ' An ASIN with no snapshot shows 0.
            Me.DataGridView1.Columns(20).Name = "InvFBA"
            Me.DataGridView1.Columns(20).HeaderText = "InvFBA"
            Me.DataGridView1.Columns(20).DataPropertyName = "InvFBA"
            Me.DataGridView1.Columns(20).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(20).ReadOnly = True
            ' FD uses the four-week average only when the two-week average is not above it and the
            ' newest snapshot's Fulfillable is 0 or less. Otherwise it uses the two-week average.
            ' A NULL average or one of 0 or less becomes 1, so FD is never 0. An ASIN with no
            ' snapshot at all makes the inner comparison NULL, so it takes the two-week branch.
            ' With averages 10 and 12: InvFBA 0 gives FD 12, and InvFBA 30 gives FD 10.
            Me.DataGridView1.Columns(21).Name = "FD"
            Me.DataGridView1.Columns(21).HeaderText = "FD"
            Me.DataGridView1.Columns(21).DataPropertyName = "FD"
            Me.DataGridView1.Columns(21).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(21).ReadOnly = True
            ' FD is hidden. Weeks, StockIdeal and the shipment columns are all derived from it.
            Me.DataGridView1.Columns(21).Visible = False
            ' Weeks = InvFBA / FD. Because FD is never 0 the division is always defined. InvFBA 30
            ' with FD 10 gives 3, and a product with no sales has FD 1, so its Weeks equals
            ' InvFBA.
            Me.DataGridView1.Columns(22).Name = "Weeks"
            Me.DataGridView1.Columns(22).HeaderText = "Weeks"
            Me.DataGridView1.Columns(22).DataPropertyName = "Weeks"
            Me.DataGridView1.Columns(22).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(22).ReadOnly = True
            ' Meses is Weeks divided by the fixed 4.3. A Weeks of 3 becomes about 0.70.
            Me.DataGridView1.Columns(23).Name = "Meses"
            Me.DataGridView1.Columns(23).HeaderText = "Meses"
            Me.DataGridView1.Columns(23).DataPropertyName = "Meses"
            Me.DataGridView1.Columns(23).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(23).ReadOnly = True
            ' StockIdeal is FD × coverage rounded to a whole number. FD 10 with coverage 8 gives
            ' 80, and FD 3 with coverage 2.5 gives 7.5, which rounds to 8.
            Me.DataGridView1.Columns(24).Name = "StockIdeal"
            Me.DataGridView1.Columns(24).HeaderText = "StockIdeal"
            Me.DataGridView1.Columns(24).DataPropertyName = "StockIdeal"
            Me.DataGridView1.Columns(24).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(24).ReadOnly = True
            ' The sum of product_location quantities at location ids 4, 430 and 398. The query
            ' adds these without IFNULL, so a product with no product_location rows shows an empty
            ' cell here.
            Me.DataGridView1.Columns(25).Name = "InvTotal"
            Me.DataGridView1.Columns(25).HeaderText = "InvTotal"
            Me.DataGridView1.Columns(25).DataPropertyName = "InvTotal"
            Me.DataGridView1.Columns(25).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(25).ReadOnly = True
            ' Fiscal stock is summed over warehouses 11, 43 and 33 through mu_v_locationinfo, with
            ' IFNULL on each part. It is shown for reference only, and no other column uses it.
            Me.DataGridView1.Columns(26).Name = "InvFiscalTotal"
            Me.DataGridView1.Columns(26).HeaderText = "InvFiscalTotal"
            Me.DataGridView1.Columns(26).DataPropertyName = "InvFiscalTotal"
            Me.DataGridView1.Columns(26).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(26).ReadOnly = True
            ' (InvTotal + InvFBA − pending) × Techo / 100, rounded. Pending counts status 1 lines
            ' of order types 1, 2, 4 and 5 from the last 15 days, for all customers. InvTotal 400,
            ' InvFBA 30 and pending 20 at 30% give 410 × 0.30 = 123. An empty InvTotal makes the
            ' whole value 0 through the outer IFNULL.
            Me.DataGridView1.Columns(27).Name = "InvTotalxTecho"
            Me.DataGridView1.Columns(27).HeaderText = "InvTotalxTecho"
            Me.DataGridView1.Columns(27).DataPropertyName = "InvTotalxTecho"
            Me.DataGridView1.Columns(27).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(27).ReadOnly = True
            ' Visible is True by default, so this line changes nothing.
            Me.DataGridView1.Columns(27).Visible = True
            ' The smaller of StockIdeal and InvTotalxTecho, rounded. With 80 and 123 it gives 80,
            ' and with 80 and 60 it gives 60. When the two are equal, the InvTotalxTecho branch is
            ' taken, which yields the same number.
            Me.DataGridView1.Columns(28).Name = "StockMaximoAcotado"
            Me.DataGridView1.Columns(28).HeaderText = "StockMaximoAcotado"
            Me.DataGridView1.Columns(28).DataPropertyName = "StockMaximoAcotado"
            Me.DataGridView1.Columns(28).ReadOnly = True
            Me.DataGridView1.Columns(28).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            ' StockMaximoAcotado minus InvFBA, left signed. 80 − 30 = 50, while an InvFBA of 100
            ' gives −20.
            Me.DataGridView1.Columns(29).Name = "RestaAcotadoFBA"
            Me.DataGridView1.Columns(29).HeaderText = "RestaAcotadoFBA"
            Me.DataGridView1.Columns(29).DataPropertyName = "RestaAcotadoFBA"
            Me.DataGridView1.Columns(29).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(29).ReadOnly = True
            ' Envio_1 is RestaAcotadoFBA floored at 0. The 50 from the example stays 50, and −20
            ' becomes 0.
            Me.DataGridView1.Columns(30).Name = "Envio_1"
            Me.DataGridView1.Columns(30).HeaderText = "Envio_1"
            Me.DataGridView1.Columns(30).DataPropertyName = "Envio_1"
            Me.DataGridView1.Columns(30).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(30).ReadOnly = True
            ' Envio equals Envio_1 when Weeks is at or below the reorder value, and 0 otherwise.
            ' Weeks 3 with reorder 4 gives 50, and the equality case of Weeks 4 with reorder 4
            ' still ships.
            Me.DataGridView1.Columns(31).Name = "Envio"
            Me.DataGridView1.Columns(31).HeaderText = "Envio"
            Me.DataGridView1.Columns(31).DataPropertyName = "Envio"
            Me.DataGridView1.Columns(31).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(31).ReadOnly = True
            ' The conditions are tested in order. SobreStock applies when Weeks exceeds the
            ' coverage. SinStock applies when Weeks is exactly 0. PocoStock applies when Weeks is
            ' below the fixed 4.5, which does not follow the reorder value. Anything else is OK.
            ' With coverage 4, Weeks 4.2 is SobreStock, because that test runs before PocoStock. A
            ' negative InvFBA makes Weeks negative, which lands in PocoStock.
            Me.DataGridView1.Columns(32).Name = "AlertaStock"
            Me.DataGridView1.Columns(32).HeaderText = "AlertaStock"
            Me.DataGridView1.Columns(32).DataPropertyName = "AlertaStock"
            Me.DataGridView1.Columns(32).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(32).ReadOnly = True
            ' AlertaStock is computed in the query but hidden here.
            Me.DataGridView1.Columns(32).Visible = False
            ' InvSydarex is the location 4 sum from product_location, the first of the three parts
            ' of InvTotal.
            Me.DataGridView1.Columns(33).Name = "InvSydarex"
            Me.DataGridView1.Columns(33).HeaderText = "InvSydarex"
            Me.DataGridView1.Columns(33).DataPropertyName = "InvSydarex"
            Me.DataGridView1.Columns(33).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(33).ReadOnly = True
            ' InvSydarex2 is the location 430 sum, the second part of InvTotal.
            Me.DataGridView1.Columns(34).Name = "InvSydarex2"
            Me.DataGridView1.Columns(34).HeaderText = "InvSydarex2"
            Me.DataGridView1.Columns(34).DataPropertyName = "InvSydarex2"
            Me.DataGridView1.Columns(34).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(34).ReadOnly = True
            ' InvCTI is the location 398 sum, the third part of InvTotal.
            Me.DataGridView1.Columns(35).Name = "InvCTI"
            Me.DataGridView1.Columns(35).HeaderText = "InvCTI"
            Me.DataGridView1.Columns(35).DataPropertyName = "InvCTI"
            Me.DataGridView1.Columns(35).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(35).ReadOnly = True
            ' length, width and height are raw product fields. pv and cbm_unitario below are
            ' derived from them.
            Me.DataGridView1.Columns(36).Name = "length"
            Me.DataGridView1.Columns(36).HeaderText = "Length"
            Me.DataGridView1.Columns(36).DataPropertyName = "length"
            Me.DataGridView1.Columns(36).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(36).ReadOnly = True
            Me.DataGridView1.Columns(37).Name = "width"
            Me.DataGridView1.Columns(37).HeaderText = "Width"
            Me.DataGridView1.Columns(37).DataPropertyName = "width"
            Me.DataGridView1.Columns(37).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(37).ReadOnly = True
            Me.DataGridView1.Columns(38).Name = "height"
            Me.DataGridView1.Columns(38).HeaderText = "Height"
            Me.DataGridView1.Columns(38).DataPropertyName = "height"
            Me.DataGridView1.Columns(38).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(38).ReadOnly = True
            Me.DataGridView1.Columns(38).Visible = True
            ' weight is shown as stored and is not compared with pv in the query.
            Me.DataGridView1.Columns(39).Name = "weight"
            Me.DataGridView1.Columns(39).HeaderText = "Weight"
            Me.DataGridView1.Columns(39).DataPropertyName = "weight"
            Me.DataGridView1.Columns(39).ReadOnly = True
            Me.DataGridView1.Columns(39).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            ' pv is width × height × length / 5000, rounded to four decimals. Dimensions of 20, 10
            ' and 5 give 1000 / 5000 = 0.2.
            Me.DataGridView1.Columns(40).Name = "pv"
            Me.DataGridView1.Columns(40).HeaderText = "PesoVolumetrico"
            Me.DataGridView1.Columns(40).DataPropertyName = "pv"
            Me.DataGridView1.Columns(40).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(40).ReadOnly = True
            ' Each dimension is divided by 100 before multiplying, and the result is rounded to
            ' four decimals. Dimensions of 20, 10 and 5 give 0.2 × 0.1 × 0.05 = 0.001.
            Me.DataGridView1.Columns(41).Name = "cbm_unitario"
            Me.DataGridView1.Columns(41).HeaderText = "cbm_unitario"
            Me.DataGridView1.Columns(41).DataPropertyName = "cbm_unitario"
            Me.DataGridView1.Columns(41).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(41).ReadOnly = True
            ' cpp1 is taken from the newest ver4_0_product_avg_cost row for the product, ordered
            ' by date_created. It is empty when the product has no such row.
            Me.DataGridView1.Columns(42).Name = "cpp1"
            Me.DataGridView1.Columns(42).HeaderText = "cpp1"
            Me.DataGridView1.Columns(42).DataPropertyName = "cpp1"
            Me.DataGridView1.Columns(42).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(42).ReadOnly = True
            ' price is the m_amazonitems value and is used in no calculation.
            Me.DataGridView1.Columns(43).Name = "price"
            Me.DataGridView1.Columns(43).HeaderText = "Price"
            Me.DataGridView1.Columns(43).DataPropertyName = "price"
            Me.DataGridView1.Columns(43).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(43).ReadOnly = True
            ' EAN_AMZ is az.product_id, which differs from the product_id in column 1, taken from
            ' the product table.
            Me.DataGridView1.Columns(44).Name = "EAN_AMZ"
            Me.DataGridView1.Columns(44).HeaderText = "EAN_AMZ"
            Me.DataGridView1.Columns(44).DataPropertyName = "EAN_AMZ"
            Me.DataGridView1.Columns(44).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(44).ReadOnly = True
            ' EAN_FENVEVIA is p.codebar, the value Etiquetas compares with EAN_AMZ.
            Me.DataGridView1.Columns(45).Name = "EAN_FENVEVIA"
            Me.DataGridView1.Columns(45).HeaderText = "EAN_FENVEVIA"
            Me.DataGridView1.Columns(45).DataPropertyName = "EAN_FENVEVIA"
            Me.DataGridView1.Columns(45).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(45).ReadOnly = True
            ' Etiquetas reads IGUALES only when az.product_id equals p.codebar. A NULL on either
            ' side fails the comparison and gives DIFERENTES.
            Me.DataGridView1.Columns(46).Name = "Etiquetas"
            Me.DataGridView1.Columns(46).HeaderText = "Etiquetas"
            Me.DataGridView1.Columns(46).DataPropertyName = "Etiquetas"
            Me.DataGridView1.Columns(46).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(46).ReadOnly = True
            ' is_kit is shown as stored and does not affect the shipment arithmetic.
            Me.DataGridView1.Columns(47).Name = "is_kit"
            Me.DataGridView1.Columns(47).HeaderText = "IsKit"
            Me.DataGridView1.Columns(47).DataPropertyName = "is_kit"
            Me.DataGridView1.Columns(47).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(47).ReadOnly = True
            ' buybox and the fee columns that follow come unchanged from m_amazonitems.
            Me.DataGridView1.Columns(48).Name = "buybox"
            Me.DataGridView1.Columns(48).HeaderText = "BuyBox"
            Me.DataGridView1.Columns(48).DataPropertyName = "buybox"
            Me.DataGridView1.Columns(48).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(48).ReadOnly = True
            Me.DataGridView1.Columns(49).Name = "referral_fee"
            Me.DataGridView1.Columns(49).HeaderText = "ReferralFee"
            Me.DataGridView1.Columns(49).DataPropertyName = "referral_fee"
            Me.DataGridView1.Columns(49).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(49).ReadOnly = True
            Me.DataGridView1.Columns(50).Name = "fba_fees"
            Me.DataGridView1.Columns(50).HeaderText = "FBAFee"
            Me.DataGridView1.Columns(50).DataPropertyName = "fba_fees"
            Me.DataGridView1.Columns(50).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(50).ReadOnly = True
            ' The header text is set here, and the CSV export writes it as its header.
            Me.DataGridView1.Columns(51).Name = "total_fees_estimate"
            Me.DataGridView1.Columns(51).HeaderText = "TotalFeesEstamiate"
            Me.DataGridView1.Columns(51).DataPropertyName = "total_fees_estimate"
            Me.DataGridView1.Columns(51).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(51).ReadOnly = True
            ' This is column 52, the last index that ColumnCount 52 plus the inserted check box
            ' provides, so a new column needs a higher ColumnCount first.
            Me.DataGridView1.Columns(52).Name = "reception_warehouse"
            Me.DataGridView1.Columns(52).HeaderText = "FBAWarehouse"
            Me.DataGridView1.Columns(52).DataPropertyName = "reception_warehouse"
            Me.DataGridView1.Columns(52).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridView1.Columns(52).ReadOnly = True

            ' The data source is set only after all columns are configured, so the binding fills
            ' the columns that already exist.
            Me.DataGridView1.DataSource = _Dataset.Tables(0)
        Else
            ' The grid was already cleared and unbound at the top, so the previous search's rows
            ' are gone when this label changes.
            GroupBox2.Text = "Resultados: 0"
            ' An empty result is reported with a critical-style box, and nothing else happens.
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If

    End Sub


End Class
