-- Sample data of the example: company 1 (INI/初期設定.xml), one department for each tax type.
INSERT INTO BUMON (KAISYA, CD, NM, URITAX, SIRTAX, TAXNO) VALUES (1, 1, '日用品', 0, 0, 1);
INSERT INTO BUMON (KAISYA, CD, NM, URITAX, SIRTAX, TAXNO) VALUES (1, 2, '食品', 1, 1, 2);
INSERT INTO BUMON (KAISYA, CD, NM, URITAX, SIRTAX, TAXNO) VALUES (1, 3, '切手・印紙', 2, 2, 1);
-- Rate 1 went from 8 % to 10 % on 2019-10-01; rate 2 stays at 8 %.
INSERT INTO TAXMF (KAISYA, CD, RITU1, RITU2, ZDATE) VALUES (1, 1, 8, 10, 20191001);
INSERT INTO TAXMF (KAISYA, CD, RITU1, RITU2, ZDATE) VALUES (1, 2, 8, 8, 0);
