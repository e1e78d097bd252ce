' These screens are opened by the menu (early_kwitansi_list by Menu_Utama_Load at every sign-in,
' term by term_list, product by product_list, master_target_persen by report_collection_analysis),
' but their code is not in this source. Each one is an empty form titled with its menu caption, so
' that what opens it runs. Esc closes it, as on the program's other screens.

Public Class layar_kosong
    Inherits System.Windows.Forms.Form

    Sub New()
        ' The caption is the Description that each screen below carries.
        Text = CType(Attribute.GetCustomAttribute(Me.GetType, GetType(ComponentModel.DescriptionAttribute)), ComponentModel.DescriptionAttribute).Description
        KeyPreview = True
    End Sub

    Private Sub layar_kosong_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class

<ComponentModel.Description("Bank Name")> Public Class master_nama_bank : Inherits layar_kosong : End Class
<ComponentModel.Description("Account Bank")> Public Class master_rekening_bank : Inherits layar_kosong : End Class
<ComponentModel.Description("Area Sales Manager")> Public Class sales_asm_new : Inherits layar_kosong : End Class
<ComponentModel.Description("Area Sales Manager")> Public Class sales_asm : Inherits layar_kosong : End Class
<ComponentModel.Description("Team Manager")> Public Class sales_tm_new : Inherits layar_kosong : End Class
<ComponentModel.Description("Team Manager")> Public Class sales_tm : Inherits layar_kosong : End Class
<ComponentModel.Description("Demo Booker")> Public Class sales_db_new : Inherits layar_kosong : End Class
<ComponentModel.Description("Demo Booker")> Public Class sales_db : Inherits layar_kosong : End Class
<ComponentModel.Description("Promotor Demo")> Public Class sales_pd_new : Inherits layar_kosong : End Class
<ComponentModel.Description("Promotor Demo")> Public Class sales_pd : Inherits layar_kosong : End Class
<ComponentModel.Description("Canvas")> Public Class sales_canvas : Inherits layar_kosong : End Class
<ComponentModel.Description("Supervisor")> Public Class operation_spv : Inherits layar_kosong : End Class
<ComponentModel.Description("Coordinator")> Public Class operation_coordinator : Inherits layar_kosong : End Class
<ComponentModel.Description("Verificator")> Public Class operation_verificator : Inherits layar_kosong : End Class
<ComponentModel.Description("Collector")> Public Class operation_collector : Inherits layar_kosong : End Class
<ComponentModel.Description("Deliveryman")> Public Class deliveryman : Inherits layar_kosong : End Class
<ComponentModel.Description("Helper")> Public Class helper : Inherits layar_kosong : End Class
<ComponentModel.Description("Sales")> Public Class cut_off_date_sales : Inherits layar_kosong : End Class
<ComponentModel.Description("Collector")> Public Class cut_off_date_collector : Inherits layar_kosong : End Class
<ComponentModel.Description("Document Number")> Public Class document_number : Inherits layar_kosong : End Class
<ComponentModel.Description("Warehouse")> Public Class warehouse : Inherits layar_kosong : End Class
<ComponentModel.Description("Truck")> Public Class truck : Inherits layar_kosong : End Class
<ComponentModel.Description("Memo")> Public Class memo : Inherits layar_kosong : End Class
<ComponentModel.Description("Product")> Public Class product : Inherits layar_kosong : End Class
<ComponentModel.Description("Product Set")> Public Class product_set : Inherits layar_kosong : End Class
<ComponentModel.Description("Term")> Public Class term : Inherits layar_kosong : End Class
<ComponentModel.Description("Price List")> Public Class price_list : Inherits layar_kosong : End Class
<ComponentModel.Description("Kabupaten")> Public Class master_kabupaten : Inherits layar_kosong : End Class
<ComponentModel.Description("Kecamatan")> Public Class master_kecamatan : Inherits layar_kosong : End Class
<ComponentModel.Description("Desa")> Public Class master_desa : Inherits layar_kosong : End Class
<ComponentModel.Description("Branch")> Public Class master_cabang : Inherits layar_kosong : End Class
<ComponentModel.Description("Employers")> Public Class master_karyawan : Inherits layar_kosong : End Class
<ComponentModel.Description("Sales Assignment")> Public Class maintenance_sales : Inherits layar_kosong : End Class
<ComponentModel.Description("Customer Assignment")> Public Class maintenance_customer : Inherits layar_kosong : End Class
<ComponentModel.Description("Consumen")> Public Class customer_sub : Inherits layar_kosong : End Class
<ComponentModel.Description("Verificator Assignment")> Public Class entry_verificator_assignment : Inherits layar_kosong : End Class
<ComponentModel.Description("Deliveryman Assignment")> Public Class entry_deliveryman_assignment : Inherits layar_kosong : End Class
<ComponentModel.Description("Veri. Assign. Posting")> Public Class process_verificator_assignment_posting : Inherits layar_kosong : End Class
<ComponentModel.Description("Statement Of Account")> Public Class inquiry_statement_of_account : Inherits layar_kosong : End Class
<ComponentModel.Description("Bank Number")> Public Class nomor_bank : Inherits layar_kosong : End Class
<ComponentModel.Description("Inventory Transaction")> Public Class entry_inventory_transactions : Inherits layar_kosong : End Class
<ComponentModel.Description("Demokit Order")> Public Class entry_demokit_order : Inherits layar_kosong : End Class
<ComponentModel.Description("Furniture Order")> Public Class entry_basecamp_order : Inherits layar_kosong : End Class
<ComponentModel.Description("Sales Service")> Public Class entry_sales_service : Inherits layar_kosong : End Class
<ComponentModel.Description("Demokit")> Public Class demokit : Inherits layar_kosong : End Class
<ComponentModel.Description("Basecamp Furniture")> Public Class basecampkit : Inherits layar_kosong : End Class
<ComponentModel.Description("Basecamp")> Public Class basecamp : Inherits layar_kosong : End Class
<ComponentModel.Description("Supervisor")> Public Class incentive_bonus_supervisor : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Incentive Of Month")> Public Class scheme_incentive_2in1 : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus Of Semester")> Public Class scheme_bonus_semester_2in1 : Inherits layar_kosong : End Class
<ComponentModel.Description("Month Target")> Public Class scheme_month_target_2in1 : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Other")> Public Class scheme_incentive_lain_2in1 : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus Of Month")> Public Class scheme_bonus_2in1 : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Incentive Of Month")> Public Class scheme_incentive_demo : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus Of Semester")> Public Class scheme_bonus_semester_demo : Inherits layar_kosong : End Class
<ComponentModel.Description("Month Target")> Public Class scheme_month_target_demo : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Other")> Public Class scheme_incentive_lain_demo : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus Of Month")> Public Class scheme_bonus_demo : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus Of Year")> Public Class scheme_bonus_year_demo : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Incentive Of Month")> Public Class scheme_incentive_demo_booker : Inherits layar_kosong : End Class
<ComponentModel.Description("Month Target")> Public Class scheme_month_target_demo_booker : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Other")> Public Class scheme_incentive_lain_demo_booker : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus Of Month")> Public Class scheme_bonus_demo_booker : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus Of Year")> Public Class scheme_bonus_year_demo_booker : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Incentive Of Month")> Public Class scheme_incentive_tm : Inherits layar_kosong : End Class
<ComponentModel.Description("Rule Of Bonus Ekstra TM")> Public Class scheme_bonus_tm_syarat_prestasi : Inherits layar_kosong : End Class
<ComponentModel.Description("Target for TM Bonus Month")> Public Class scheme_bonus_tm_target : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus Of Month")> Public Class scheme_bonus_tm : Inherits layar_kosong : End Class
<ComponentModel.Description("Target for TM Incentive Month")> Public Class scheme_incentive_tm_target : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus")> Public Class scheme_bonus_asm : Inherits layar_kosong : End Class
<ComponentModel.Description("Target for ASM Bonus Month")> Public Class scheme_bonus_asm_target : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus Of Year")> Public Class scheme_bonus_year_asm : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Incentive Of Month")> Public Class scheme_incentive_canvas : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Bonus and Salary")> Public Class scheme_bonus_canvas : Inherits layar_kosong : End Class
<ComponentModel.Description("Salary")> Public Class scheme_salary_leader_canvas : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Incentive Of Month")> Public Class scheme_incentive_leader_canvas : Inherits layar_kosong : End Class
<ComponentModel.Description("Target for Extra Incentive")> Public Class scheme_incentive_leader_canvas_extra_target : Inherits layar_kosong : End Class
<ComponentModel.Description("Bonus and Prestasi")> Public Class scheme_bonus_leader_canvas : Inherits layar_kosong : End Class
<ComponentModel.Description("Rule Of Bonus Jumlah Prom")> Public Class scheme_bonus_leader_canvas_syarat_jumlah_prom : Inherits layar_kosong : End Class
<ComponentModel.Description("Bonus")> Public Class scheme_bonus_driver_canvas : Inherits layar_kosong : End Class
<ComponentModel.Description("Scheme Incentive Of Month")> Public Class scheme_incentive_driver_canvas : Inherits layar_kosong : End Class
<ComponentModel.Description("Target for Extra Incentive")> Public Class scheme_incentive_driver_canvas_extra_target : Inherits layar_kosong : End Class
<ComponentModel.Description("Income")> Public Class data_income_sales : Inherits layar_kosong : End Class
<ComponentModel.Description("Outcome")> Public Class data_Outcome_sales : Inherits layar_kosong : End Class
<ComponentModel.Description("Bonus")> Public Class scheme_bonus_collector : Inherits layar_kosong : End Class
<ComponentModel.Description("Incentive")> Public Class scheme_incentive_collector : Inherits layar_kosong : End Class
<ComponentModel.Description("Other Incentive")> Public Class scheme_incentive_collector_lain : Inherits layar_kosong : End Class
<ComponentModel.Description("Bonus")> Public Class scheme_bonus_verifikator : Inherits layar_kosong : End Class
<ComponentModel.Description("Rule Of Bonus")> Public Class scheme_bonus_verifikator_rule : Inherits layar_kosong : End Class
<ComponentModel.Description("Incentive [ SP Verifikasi ]")> Public Class scheme_incentive_verifikator_sp_verifikasi : Inherits layar_kosong : End Class
<ComponentModel.Description("Incentive [ Collection ]")> Public Class scheme_incentive_verifikator_collection : Inherits layar_kosong : End Class
<ComponentModel.Description("Bonus")> Public Class scheme_bonus_coordinator : Inherits layar_kosong : End Class
<ComponentModel.Description("Bonus")> Public Class scheme_bonus_supervisor : Inherits layar_kosong : End Class
<ComponentModel.Description("Incentive")> Public Class scheme_incentive_delivery : Inherits layar_kosong : End Class
<ComponentModel.Description("Collection")> Public Class report_collection : Inherits layar_kosong : End Class
<ComponentModel.Description("Kwitansi")> Public Class report_kwitansi : Inherits layar_kosong : End Class
<ComponentModel.Description("Export Data Warehouse")> Public Class export_data_warehouse : Inherits layar_kosong : End Class
<ComponentModel.Description("Export Data Master")> Public Class export_data_master : Inherits layar_kosong : End Class
<ComponentModel.Description("Early Warning Kwitansi")> Public Class setting_popup_kwitansi : Inherits layar_kosong : End Class
<ComponentModel.Description("Early Warning Lock Collection")> Public Class setting_popup_lock_collection : Inherits layar_kosong : End Class
<ComponentModel.Description("Setting Update Program")> Public Class setting_check_update_program : Inherits layar_kosong : End Class
<ComponentModel.Description("Group")> Public Class master_group : Inherits layar_kosong : End Class
<ComponentModel.Description("Change Password")> Public Class perubahan_password : Inherits layar_kosong : End Class
<ComponentModel.Description("Schedule Of Activity")> Public Class agenda : Inherits layar_kosong : End Class
<ComponentModel.Description("Early Warning Kwitansi")> Public Class early_kwitansi_list : Inherits layar_kosong : End Class
<ComponentModel.Description("Master Target Persen")> Public Class master_target_persen : Inherits layar_kosong : End Class
