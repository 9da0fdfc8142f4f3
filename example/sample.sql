-- Sample rows for the example host (and the tests): loaded by `bash stubs/db.sh example/sample.sql`.
CREATE TABLE IF NOT EXISTS LINHA (
  linCodLinha VARCHAR(6) NOT NULL PRIMARY KEY,
  linDenominacao VARCHAR(40),
  lprValorPassagem DECIMAL(10,2)
);
REPLACE INTO LINHA VALUES
  ('101', 'CENTRO - JARDIM AMERICA', 4.50),
  ('102', 'CENTRO - VILA NOVA', 4.50),
  ('115', 'RODOVIARIA - CENTRO', 5.25),
  ('210', 'JARDIM AMERICA - AEROPORTO', 1234.50),
  ('305', 'VILA NOVA - UNIVERSIDADE', 6.00);

REPLACE INTO PARAMETRO_GLOBAL VALUES (48, '1');

REPLACE INTO CARACTERISTICA_HEADER VALUES
  ('ESTCIVIL', 'Estado Civil', 1),
  ('ESTADO', 'Estado', 0);
REPLACE INTO CARACTERISTICA_DETALHE VALUES
  ('ESTCIVIL', '01', 'Solteiro'),
  ('ESTCIVIL', '02', 'Casado'),
  ('ESTCIVIL', '03', 'Viúvo'),
  ('ESTCIVIL', '04', 'Divorciado'),
  ('ESTADO', 'SP', 'São Paulo');

-- 260 registrations, more than one block of 200; every seventh one dismissed (status 3).
REPLACE INTO MATRICULA_EXTERNA
  WITH RECURSIVE n (i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 260)
  SELECT i,
         CONCAT(ELT(1 + i % 5, 'SILVA', 'SOUZA', 'ALMEIDA', 'OLIVEIRA', 'PEREIRA'), ' ',
                ELT(1 + i DIV 5 % 4, 'ANA', 'JOSE', 'SILVIO', 'MARIA'), ' ', i),
         IF(i % 7 = 0, '3', '1')
  FROM n;
