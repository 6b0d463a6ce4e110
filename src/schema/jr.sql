CREATE TABLE jr (
  jr_chart VARCHAR(10) NOT NULL DEFAULT '',
  jr_ymd VARCHAR(8) NOT NULL DEFAULT '',
  KEY jr_ymd (jr_ymd, jr_chart)
) DEFAULT CHARSET = utf8mb4
