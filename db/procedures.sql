-- The FA posting procedure: marks the day's FA entries of the post type as posted by the user
-- and records the day as the last FA-posted one.
create or replace function fa_posting(p_type varchar, p_ho_code varchar, p_date date, p_user varchar, p_flag varchar)
returns void language plpgsql as $$
begin
    update fa_entry set fa_posted = p_flag, fa_posted_on = now(), fa_posted_by = p_user
     where ho_code = p_ho_code and poc_flag = p_type and bildate = p_date;
    update post_type set pod_date = p_date where ho_code = p_ho_code and poc_flag = p_type;
end $$;

-- The Tally integration procedure: copies the day's FA-posted entries of the post type into
-- the interface table under the company's ledger names. An account without a ledger of that
-- company stops it before anything is copied.
create or replace function tally_integration(p_type varchar, p_ho_code varchar, p_date date, p_user varchar, p_company varchar)
returns void language plpgsql as $$
declare
    v_account varchar;
begin
    select e.account_code into v_account
      from fa_entry e
     where e.ho_code = p_ho_code and e.poc_flag = p_type and e.bildate = p_date and e.fa_posted = 'Y'
       and not exists (select 1 from account_mapping m join tally_company c on c.tc_id = m.tc_id
                        where c.tcc_companyname = p_company and c.ho_code = p_ho_code and m.account_code = e.account_code)
     limit 1;
    if v_account is not null then
        raise exception 'Account mapping not done for %', v_account;
    end if;
    insert into tally_interface (ho_code, poc_flag, uniqueid, bildate, vouchno, refno, typ, narration, accountname,
                                 debit, credit, instrumentno, bname, tic_instrumenttype, instrumentdate, tic_transtype)
    select e.ho_code, e.poc_flag, e.uniqueid, e.bildate, e.vouchno, e.refno, e.typ, e.narration, m.ledger_name,
           e.debit, e.credit, e.instrumentno, e.bname, e.tic_instrumenttype, e.instrumentdate, e.tic_transtype
      from fa_entry e
      join account_mapping m on m.account_code = e.account_code
      join tally_company c on c.tc_id = m.tc_id and c.tcc_companyname = p_company and c.ho_code = e.ho_code
     where e.ho_code = p_ho_code and e.poc_flag = p_type and e.bildate = p_date and e.fa_posted = 'Y'
     order by e.fe_id;
end $$;
