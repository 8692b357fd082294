-- The table that Form1's query reads: one row an event of a device, with its time in seconds
-- (timestamp) and in milliseconds (timemills) since 1970-01-01 UTC.
CREATE DATABASE IF NOT EXISTS `mqqtmysql` DEFAULT CHARACTER SET utf8mb4;
CREATE TABLE IF NOT EXISTS `mqqtmysql`.`devicestate` (
  `deviceName` VARCHAR(64) NOT NULL,
  `eventName` VARCHAR(32) NOT NULL,
  `timestamp` BIGINT NOT NULL,
  `timemills` BIGINT NOT NULL
);
