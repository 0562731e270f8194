-- 見本データ (start command / by-hand runs): 会社 1
INSERT INTO SYSTM (KAISYA, HAJIME, SIME) VALUES (1, 4, 0);
INSERT INTO TENMF (KAISYA, CD, NM) VALUES (1, 1, '本店'), (1, 2, '駅前店');
INSERT INTO REGMF (KAISYA, TENPO, CD, NM) VALUES (1, 1, 1, 'レジ１'), (1, 1, 2, 'レジ２'), (1, 2, 1, 'レジ１');
