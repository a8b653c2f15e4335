-- Sample data, dated from the current day so that there is always work to do. Sign in with
-- HoCode CH01. Every post type was FA-posted up to three days ago and sent to Tally up to five
-- days ago.
insert into hospital values ('CH01', 'City Hospital', 2);
insert into tally_company (ho_code, tcc_companyname, tcc_webserviceurl)
values ('CH01', 'City Hospital Pvt Ltd', 'http://127.0.0.1:9000');

insert into post_type (poc_flag, ho_code, post_type_name, pod_date, pod_acctransferdt)
select flag, 'CH01', name, current_date - 3, current_date - 5
  from (values ('OPCash', 'OP Cash Receipt''s - Consolidated'), ('OPCredit', 'OP Credit receipts - Bill to Bill'),
               ('OPCollection', 'Credit Collection'), ('IPCash', 'IP Cash Bill - Consolidated'),
               ('IPCredit', 'IP Credit Bill - Bill to Bill'), ('AdvReceipt', 'Advance Receipt'),
               ('Pharmacy', 'Pharmacy'), ('StorePurchase', 'Store Purchase')) t (flag, name);

insert into account_mapping
select 1, code, ledger
  from (values ('A100', 'Cash'), ('A101', 'State Bank'), ('A200', 'OP Revenue'), ('A201', 'IP Revenue'),
               ('A300', 'Patient Receivables'), ('A400', 'Stores Inventory'), ('A500', 'Medi Suppliers'),
               ('A900', 'Pharmacy Sales')) t (code, ledger);

-- OPCash: balanced receipts four days ago (FA-posted), one by cheque and one against a bill;
-- receipts two days ago and yesterday wait for FA posting.
insert into fa_entry (ho_code, poc_flag, uniqueid, bildate, vouchno, refno, typ, narration, account_code, debit, credit,
                      instrumentno, bname, tic_instrumenttype, instrumentdate, tic_transtype, fa_posted)
values ('CH01', 'OPCash', 'OPC1001', current_date - 4, 'R1001', null, 'Receipt', 'OP cash receipts', 'A100', 1500, 0, null, null, null, null, 'RCPT', 'Y'),
       ('CH01', 'OPCash', 'OPC1001', current_date - 4, 'R1001', null, 'Receipt', 'OP cash receipts', 'A200', 0, 1500, null, null, null, null, 'RCPT', 'Y'),
       ('CH01', 'OPCash', 'OPC1002', current_date - 4, 'R1002', null, 'Receipt', 'OP cheque receipt', 'A101', 2000, 0, '123456', 'State Bank', 'Cheque', current_date - 4, 'RCPT', 'Y'),
       ('CH01', 'OPCash', 'OPC1002', current_date - 4, 'R1002', null, 'Receipt', 'OP cheque receipt', 'A200', 0, 2000, null, null, null, null, 'RCPT', 'Y'),
       ('CH01', 'OPCash', 'OPC1003', current_date - 4, 'R1003', 'BILL77', 'Receipt', 'Receipt against bill 77', 'A100', 500, 0, null, null, null, null, 'RCPT', 'Y'),
       ('CH01', 'OPCash', 'OPC1003', current_date - 4, 'R1003', 'BILL77', 'Receipt', 'Receipt against bill 77', 'A300', 0, 500, null, null, null, null, 'BILLREF', 'Y'),
       ('CH01', 'OPCash', 'OPC1004', current_date - 2, 'R1004', null, 'Receipt', 'OP cash receipts', 'A100', 800, 0, null, null, null, null, 'RCPT', 'N'),
       ('CH01', 'OPCash', 'OPC1004', current_date - 2, 'R1004', null, 'Receipt', 'OP cash receipts', 'A200', 0, 800, null, null, null, null, 'RCPT', 'N'),
       ('CH01', 'OPCash', 'OPC1005', current_date - 1, 'R1005', null, 'Receipt', 'OP cash receipts', 'A100', 900, 0, null, null, null, null, 'RCPT', 'N'),
       ('CH01', 'OPCash', 'OPC1005', current_date - 1, 'R1005', null, 'Receipt', 'OP cash receipts', 'A200', 0, 900, null, null, null, null, 'RCPT', 'N');

-- OPCredit: a day whose vouchers do not balance. IPCash: an account without mapping.
-- IPCredit: a mapped ledger that Tally does not hold.
insert into fa_entry (ho_code, poc_flag, uniqueid, bildate, vouchno, typ, narration, account_code, debit, credit, tic_transtype, fa_posted)
values ('CH01', 'OPCredit', 'OPR2001', current_date - 4, 'C2001', 'Receipt', 'OP credit receipt', 'A300', 1000, 0, 'RCPT', 'Y'),
       ('CH01', 'OPCredit', 'OPR2001', current_date - 4, 'C2001', 'Receipt', 'OP credit receipt', 'A200', 0, 900, 'RCPT', 'Y'),
       ('CH01', 'IPCash', 'IPC3001', current_date - 4, 'I3001', 'Receipt', 'IP cash bill', 'A100', 700, 0, 'RCPT', 'Y'),
       ('CH01', 'IPCash', 'IPC3001', current_date - 4, 'I3001', 'Receipt', 'IP cash bill', 'A999', 0, 700, 'RCPT', 'Y'),
       ('CH01', 'IPCredit', 'IPR4001', current_date - 4, 'I4001', 'Journal', 'IP credit bill', 'A300', 600, 0, 'RCPT', 'Y'),
       ('CH01', 'IPCredit', 'IPR4001', current_date - 4, 'I4001', 'Journal', 'IP credit bill', 'A900', 0, 600, 'RCPT', 'Y');

-- StorePurchase: a purchase four days ago whose supplier line opens the bill's reference.
insert into fa_entry (ho_code, poc_flag, uniqueid, bildate, vouchno, refno, typ, narration, account_code, debit, credit, tic_transtype, fa_posted)
values ('CH01', 'StorePurchase', 'SP5001', current_date - 4, 'P5001', null, 'Purchase', 'Purchase bill PB55', 'A400', 2500, 0, 'PURCH', 'Y'),
       ('CH01', 'StorePurchase', 'SP5001', current_date - 4, 'P5001', 'PB55', 'Purchase', 'Purchase bill PB55', 'A500', 0, 2500, 'PURS', 'Y');

-- OPCollection: a monitoring row two days ago stops its FA posting.
insert into monitoring values ('CH01', 'OPCollection', current_date - 2, 'Billing', 'Bill total differs from collection', 1200, 1100);
