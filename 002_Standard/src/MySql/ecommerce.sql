-- Schema of the shop site's tables that the e-commerce jobs read and write (a HikaShop catalogue).
-- The tables carry the prefix that the e-commerce options take in TextBoxIkaShopTab: here
-- "negozio_". The forms read the rows by position after SELECT *: product 0 id, 2 name,
-- 3 description, 4 quantity, 5 code, 8 created, 12 VAT category, 17 weight, 19 weight unit, 45 price; category 0 id, 3 name;
-- product_category 1 category; file 0 id, 1 name, 3 path. The program adds product_category_id
-- and product_multibc to the product table itself. It looks up, and never creates, the root
-- categories 'Categorie' (products) and 'Brands' (manufacturers), and the tax categories named
-- "IVA n%" after the program's VAT rates (publishing reads the product's tax from them), which the
-- site has.
-- Loading is repeatable: every table and root row is created only when it is missing.

CREATE TABLE IF NOT EXISTS `negozio_hikashop_product` (
  `product_id`                     INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `product_parent_id`              INT NOT NULL DEFAULT 0,
  `product_name`                   VARCHAR(255) NOT NULL DEFAULT '',
  `product_description`            TEXT,
  `product_quantity`               INT NOT NULL DEFAULT 0,
  `product_code`                   VARCHAR(255) NOT NULL DEFAULT '',
  `product_published`              TINYINT NOT NULL DEFAULT 0,
  `product_hit`                    INT NOT NULL DEFAULT 0,
  `product_created`                INT NOT NULL DEFAULT 0,
  `product_sale_start`             INT NOT NULL DEFAULT 0,
  `product_sale_end`               INT NOT NULL DEFAULT 0,
  `product_delay_id`               INT NOT NULL DEFAULT 0,
  `product_tax_id`                 INT NOT NULL DEFAULT 0,
  `product_type`                   VARCHAR(255) NOT NULL DEFAULT '',
  `product_vendor_id`              INT NOT NULL DEFAULT 0,
  `product_manufacturer_id`        INT NOT NULL DEFAULT 0,
  `product_url`                    VARCHAR(255) NOT NULL DEFAULT '',
  `product_weight`                 DECIMAL(12,3) NOT NULL DEFAULT 0,
  `product_keywords`               TEXT,
  `product_weight_unit`            VARCHAR(255) NOT NULL DEFAULT 'kg',
  `product_modified`               INT NOT NULL DEFAULT 0,
  `product_meta_description`       VARCHAR(255) NOT NULL DEFAULT '',
  `product_dimension_unit`         VARCHAR(255) NOT NULL DEFAULT 'm',
  `product_width`                  DECIMAL(12,3) NOT NULL DEFAULT 0,
  `product_length`                 DECIMAL(12,3) NOT NULL DEFAULT 0,
  `product_height`                 DECIMAL(12,3) NOT NULL DEFAULT 0,
  `product_max_per_order`          INT NOT NULL DEFAULT 0,
  `product_access`                 VARCHAR(255) NOT NULL DEFAULT 'all',
  `product_group_after_purchase`   VARCHAR(255) NOT NULL DEFAULT '',
  `product_min_per_order`          INT NOT NULL DEFAULT 0,
  `product_contact`                INT NOT NULL DEFAULT 0,
  `product_display_quantity_field` INT NOT NULL DEFAULT 0,
  `product_last_seen_date`         INT NOT NULL DEFAULT 0,
  `product_sales`                  INT NOT NULL DEFAULT 0,
  `product_waitlist`               INT NOT NULL DEFAULT 0,
  `product_layout`                 VARCHAR(255) NOT NULL DEFAULT '',
  `product_average_score`          FLOAT NOT NULL DEFAULT 0,
  `product_total_vote`             INT NOT NULL DEFAULT 0,
  `product_page_title`             VARCHAR(255) NOT NULL DEFAULT '',
  `product_alias`                  VARCHAR(255) NOT NULL DEFAULT '',
  `product_price_percentage`       DECIMAL(15,7) NOT NULL DEFAULT 0,
  `product_msrp`                   DECIMAL(15,7) NOT NULL DEFAULT 0,
  `product_canonical`              VARCHAR(255) NOT NULL DEFAULT '',
  `product_warehouse_id`           INT NOT NULL DEFAULT 0,
  `product_quantity_layout`        VARCHAR(255) NOT NULL DEFAULT '',
  `product_sort_price`             DECIMAL(17,5) NOT NULL DEFAULT 0,
  `product_condition`              VARCHAR(255) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `negozio_hikashop_category` (
  `category_id`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `category_parent_id`   INT NOT NULL DEFAULT 0,
  `category_type`        VARCHAR(255) NOT NULL DEFAULT '',
  `category_name`        VARCHAR(255) NOT NULL DEFAULT '',
  `category_description` TEXT,
  `category_published`   TINYINT NOT NULL DEFAULT 0,
  `category_ordering`    INT NOT NULL DEFAULT 0,
  `category_left`        INT NOT NULL DEFAULT 0,
  `category_right`       INT NOT NULL DEFAULT 0,
  `category_depth`       INT NOT NULL DEFAULT 0,
  `category_namekey`     VARCHAR(255) NOT NULL DEFAULT '',
  `category_page_title`  VARCHAR(255) NOT NULL DEFAULT '',
  `category_alias`       VARCHAR(255) NOT NULL DEFAULT '',
  `category_access`      VARCHAR(255) NOT NULL DEFAULT 'all'
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `negozio_hikashop_product_category` (
  `product_category_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `category_id`         INT NOT NULL DEFAULT 0,
  `product_id`          INT NOT NULL DEFAULT 0,
  `ordering`            INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `negozio_hikashop_price` (
  `price_id`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `price_currency_id` INT NOT NULL DEFAULT 0,
  `price_product_id`  INT NOT NULL DEFAULT 0,
  `price_value`       DECIMAL(17,5) NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `negozio_hikashop_file` (
  `file_id`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `file_name`        VARCHAR(255) NOT NULL DEFAULT '',
  `file_description` TEXT,
  `file_path`        VARCHAR(255) NOT NULL DEFAULT '',
  `file_type`        VARCHAR(255) NOT NULL DEFAULT '',
  `file_ref_id`      INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

INSERT INTO `negozio_hikashop_category` (`category_parent_id`, `category_type`, `category_name`, `category_published`, `category_depth`, `category_namekey`)
  SELECT 0, 'product', 'Categorie', 1, 1, 'product' FROM DUAL
  WHERE NOT EXISTS (SELECT 1 FROM `negozio_hikashop_category` WHERE `category_type` = 'product' AND `category_name` = 'Categorie');
INSERT INTO `negozio_hikashop_category` (`category_parent_id`, `category_type`, `category_name`, `category_published`, `category_depth`, `category_namekey`)
  SELECT 0, 'manufacturer', 'Brands', 1, 1, 'manufacturer' FROM DUAL
  WHERE NOT EXISTS (SELECT 1 FROM `negozio_hikashop_category` WHERE `category_type` = 'manufacturer' AND `category_name` = 'Brands');
INSERT INTO `negozio_hikashop_category` (`category_parent_id`, `category_type`, `category_name`, `category_published`, `category_depth`, `category_namekey`)
  SELECT 0, 'tax', 'IVA 0%', 1, 1, 'tax_0' FROM DUAL
  WHERE NOT EXISTS (SELECT 1 FROM `negozio_hikashop_category` WHERE `category_type` = 'tax' AND `category_name` = 'IVA 0%');
INSERT INTO `negozio_hikashop_category` (`category_parent_id`, `category_type`, `category_name`, `category_published`, `category_depth`, `category_namekey`)
  SELECT 0, 'tax', 'IVA 4%', 1, 1, 'tax_4' FROM DUAL
  WHERE NOT EXISTS (SELECT 1 FROM `negozio_hikashop_category` WHERE `category_type` = 'tax' AND `category_name` = 'IVA 4%');
INSERT INTO `negozio_hikashop_category` (`category_parent_id`, `category_type`, `category_name`, `category_published`, `category_depth`, `category_namekey`)
  SELECT 0, 'tax', 'IVA 10%', 1, 1, 'tax_10' FROM DUAL
  WHERE NOT EXISTS (SELECT 1 FROM `negozio_hikashop_category` WHERE `category_type` = 'tax' AND `category_name` = 'IVA 10%');
INSERT INTO `negozio_hikashop_category` (`category_parent_id`, `category_type`, `category_name`, `category_published`, `category_depth`, `category_namekey`)
  SELECT 0, 'tax', 'IVA 22%', 1, 1, 'tax_22' FROM DUAL
  WHERE NOT EXISTS (SELECT 1 FROM `negozio_hikashop_category` WHERE `category_type` = 'tax' AND `category_name` = 'IVA 22%');
