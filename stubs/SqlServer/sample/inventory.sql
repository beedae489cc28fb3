-- Sample rows of the inventory database for the start command.
INSERT INTO [customer] ([customer_number], [name], [record_status], [company_id]) VALUES ('2001', 'Acme Ltd', 1, 1), ('2100', 'Cedar Inc', 1, 1);
INSERT INTO [item] ([item_number], [description], [supplier_id], [qty_available], [qty_checked_out], [qty_in_house], [checkout_duration], [record_status], [company_id]) VALUES ('4001', 'Batteries AA', 0, 10, 0, 10, 3, 1, 1), ('4002', 'Work gloves', 0, 20, 0, 20, 1, 1, 1);
INSERT INTO [inventory] ([item_id], [location_id], [quantity], [record_status], [company_id]) VALUES (1, 1, 10, 1, 1), (2, 1, 20, 1, 1);
