-- Stand-in seed of the POS database for the example host: one shop (1), one computer (1), staff,
-- pay types, and the three partner systems' settings, all pointing at the partner server stand-in
-- on this machine (stubs/PartnerServer, ports 18080, 18443 and 18500).
INSERT INTO Staffs VALUES (1, 'Cashier', 1), (2, 'Manager', 1);
INSERT INTO LinkOtherSystemFeature VALUES (1, 'BuzzeBee', 1), (2, 'Value Design', 1), (3, 'iNetLoga', 1);

INSERT INTO BuzzeBee_ConfigSetting VALUES ('http://localhost:18080/buzzebee', 'BB-TOKEN-2026', 'BRAND01', NULL);
INSERT INTO BuzzeBee_ShopSetting VALUES (1, 'BRANCH01');
INSERT INTO BuzzeBee_ComputerSetting VALUES (1, 'TERM01');
INSERT INTO PayType VALUES (1, 'Cash', 0, 0, 0), (2, 'BuzzeBee Wallet', 0, 0, 15), (3, 'BuzzeBee Manual', 0, 0, 15), (4, 'Cash Card', 0, 5000, 16);
INSERT INTO BuzzeBee_PayTypeCheckCodeCondition VALUES (2, 0, 'W', 9, 20, 0), (3, 1, '', 0, 0, 0);
INSERT INTO PromotionPriceGroup VALUES (10, 'CAMP-NEWYEAR'), (11, NULL);

INSERT INTO iNetLoga_ConfigSetting VALUES ('http://localhost:18080/loga', 'posuser', 'pospass', 'CARD01');
INSERT INTO iNetLoga_MemberGroupLink VALUES (1, 1), (2, 2);

INSERT INTO ValueDesign_ConfigSetting VALUES ('127.0.0.1', '18500', 1, 'https://localhost:18443/ValueCardService', 'VD-KEY-2026', '1234', '020000');
INSERT INTO ValueDesign_ComputerSetting VALUES (1, 'VDTERM0001');
INSERT INTO ValueDesign_APIResultCodeDescription VALUES ('401', 'Access key or PIN refused'), ('503', 'The card balance is too short');
INSERT INTO PrepaidProduct VALUES (100, 'Cash card top-up', 1.00);
