-- Settings that opening the page needs. Sign-in session: HoCode HO, OutletCode LAB, CounterCode C1,
-- UserCode U1, UserName Administrator, BLCode BL.
INSERT INTO HOSPITAL VALUES ('HO', 'City Hospital', 2, 4, NULL, 'N', 'N', 'N', 'N', 'N', 'N', 'N');
INSERT INTO OUTLET VALUES ('LAB', 'Laboratory', 'HO', 'C1', 'LAB', 'C1', 'N');
INSERT INTO BILLCENTRE VALUES ('BC1', 'Laboratory Billing', 'LAB', 'Y', 'Y', 'Y', 'Y', 'Y', 'N', 'N', 'N', 'C', NULL, 'N');
INSERT INTO REFUNDNO VALUES ('C', 'C1', 'C', 'LRC', 0), ('C', 'C1', 'R', 'LRR', 0), ('C', 'C1', 'M', 'LRM', 0),
  ('C', 'C1', 'I', 'LRI', 0), ('C', 'C1', 'O', 'LRO', 0);
INSERT INTO USERS VALUES ('U1', 'Administrator', 'HO');
INSERT INTO USERRIGHTS VALUES ('U1', 'HO', 'BL', 'LREFUND', 'Y', 'Y', 'Y'), ('U1', 'HO', 'NS', 'LREFUND', 'Y', 'Y', 'Y'),
  ('U1', 'HO', 'LR', 'LREFUND', 'Y', 'Y', 'Y'), ('U1', 'HO', 'RD', 'LREFUND', 'Y', 'Y', 'Y'),
  ('U1', 'HO', 'CA', 'LREFUND', 'Y', 'Y', 'Y');
INSERT INTO USERMENU VALUES ('U1', 'HO', 'BL', 'S', 'ALLOW_REFUND_CANCEL'), ('U1', 'HO', 'BL', 'S', 'ALLOW_REFUND_RATE_EDIT');
