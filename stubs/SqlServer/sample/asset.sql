-- Sample rows of the asset database for the start command.
INSERT INTO [users] ([user_logon], [user_name], [record_status]) VALUES ('admin', 'Administrator', 1);
INSERT INTO [employees] ([employee_number], [last_name], [first_name], [department_id], [record_status], [company_id]) VALUES ('1001', 'Smith', 'Anna', 1, 1, 1), ('1002', 'Jones', 'Ben', 1, 1, 1);
-- Customer ids stay apart from employee ids: the main window matches one person id against both.
INSERT INTO [customer] ([customer_id], [customer_number], [name], [record_status], [company_id]) VALUES (101, '2001', 'Acme Ltd', 1, 1), (102, '2002', 'Birch Co', 1, 1);
INSERT INTO [item] ([item_number], [description], [record_status], [company_id]) VALUES ('LAPTOP', 'Laptop', 1, 1), ('DRILL', 'Cordless drill', 1, 1);
INSERT INTO [asset] ([asset_tag], [serial_number], [item_id], [department_id], [condition_id], [location_id], [purchase_cost], [is_disposed], [is_checked_out], [record_status], [company_id]) VALUES ('3001', 'SN-3001', 1, 1, 1, 1, 900, 'F', 'F', 1, 1), ('3002', 'SN-3002', 2, 1, 1, 1, 120, 'F', 'F', 1, 1), ('3003', 'SN-3003', 1, 1, 1, 1, 900, 'T', 'F', 1, 1);
