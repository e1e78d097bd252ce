' Screens that the menu opens under a name no class of this source has, while the same screen is
' here under another name. Each class below is that screen: it inherits the existing form and
' adds nothing, so the menu item reaches the code that is here.
'   maintenance_collection       "Collector Assignment"   (Menu_Utama.ButtonItem89)  = maintenance_collection_back
'   scheme_bonus_year_2in1       "Scheme Bonus Of Year"   (Menu_Utama.ButtonItem104) = scheme_bonus_year_2in1_back
'   report_inventory_transaction "Inventory Transactions" (Menu_Utama.ButtonItem95)  = report_inventory_transaction_2
'   sales_twoinone               "2 / 1"                  (Menu_Utama.ButtonItem10)  = sales_twoinone_new
'   nomor_invoice_kwitansi       "Nomor Inv Kwt"          (Menu_Utama.ButtonItem178) = nomor_invoice_kwitansi_admin
'   setoran_bank_checking_branch "Deposit Bank Of Branch" (Menu_Utama.ButtonItem240) = setoran_bank_checking
' They choose their rows by Menu_Utama.ToolStripStatusLabel5.Tag (ADM or the branch). Their rights
' come from the menu Tags they read: ButtonItem104, 10 and 178 are their own items;
' setoran_bank_checking reads ButtonItem238 (Deposit Bank Of Center), or ButtonItem240 when it is
' setoran_bank_checking_branch; report_inventory_transaction_2 reads ButtonItem73 (report Actual Of
' Sales), also when opened under the name below.

Public Class maintenance_collection
    Inherits maintenance_collection_back
End Class

Public Class scheme_bonus_year_2in1
    Inherits scheme_bonus_year_2in1_back
End Class

Public Class report_inventory_transaction
    Inherits report_inventory_transaction_2
End Class

Public Class sales_twoinone
    Inherits sales_twoinone_new
End Class

Public Class nomor_invoice_kwitansi
    Inherits nomor_invoice_kwitansi_admin
End Class

Public Class setoran_bank_checking_branch
    Inherits setoran_bank_checking
End Class
