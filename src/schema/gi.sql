CREATE TABLE gi (
  gi_chart VARCHAR(10) NOT NULL DEFAULT '',
  gi_weibgu VARCHAR(1) NOT NULL DEFAULT '',
  gi_inymd VARCHAR(8) NOT NULL DEFAULT '',
  gi_chymd VARCHAR(8) NOT NULL DEFAULT '',
  gi_teymd VARCHAR(8) NOT NULL DEFAULT '',
  KEY gi_chart (gi_chart)
) DEFAULT CHARSET = utf8mb4
