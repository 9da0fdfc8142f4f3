-- Stand-in for the field databases' dialect: functions that SQL Server and Oracle have and
-- MariaDB lacks.

-- SQL Server's ISNUMERIC: 1 when the value reads as a number, else 0 (NULL included).
CREATE OR REPLACE FUNCTION ISNUMERIC(x VARCHAR(255)) RETURNS INT DETERMINISTIC
  RETURN IF(TRIM(x) REGEXP '^[-+]?([0-9]+[.]?[0-9]*|[.][0-9]+)([eE][-+]?[0-9]+)?$', 1, 0);

-- Oracle's TRANSLATE: each character of s found in de becomes the one at the same place in
-- para, or goes when para is shorter; NULL where the result is empty.
DELIMITER //
CREATE OR REPLACE FUNCTION TRANSLATE(s TEXT, de TEXT, para TEXT) RETURNS TEXT DETERMINISTIC
BEGIN
  DECLARE r TEXT DEFAULT '';
  DECLARE i INT DEFAULT 1;
  DECLARE p INT;
  IF s IS NULL OR de IS NULL OR para IS NULL THEN RETURN NULL; END IF;
  WHILE i <= CHAR_LENGTH(s) DO
    SET p = LOCATE(BINARY SUBSTRING(s, i, 1), BINARY de);
    IF p = 0 THEN
      SET r = CONCAT(r, SUBSTRING(s, i, 1));
    ELSEIF p <= CHAR_LENGTH(para) THEN
      SET r = CONCAT(r, SUBSTRING(para, p, 1));
    END IF;
    SET i = i + 1;
  END WHILE;
  RETURN IF(CHAR_LENGTH(r) = 0, NULL, r);
END//
DELIMITER ;
